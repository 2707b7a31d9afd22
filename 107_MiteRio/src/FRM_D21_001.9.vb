' Builds the two-row grid layout of the form's spd1 spreadsheet and adjusts it to the feature
' settings held in FK01. SpdMakeNamedStyle registers named cell styles on spd1. SetSpdInfo then
' fills m_SpdInfo with one entry per fldId value, giving each a column, a row, one of those style
' names and a default value for new rows. DispSetting_By_DenpyoKinou reads the positions
' SetSpdInfo assigned, writes header captions at them and switches fields off when a feature is
' not enabled. SetShortcutsAll passes a list of control names to CtlDef.SetShortcuts. Each
' function returns FK01.RTN_OK on success and -255 on failure, catching exceptions and turning
' them into text in PO_ErrMsg.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread


Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "定数定義"


    '★★スプレッドのスタイル名を定義

#End Region

#Region "変数定義"


#End Region


#Region "関数群"

    ''' <summary>
    ''' スプレッド名前付きスタイル設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNCTION_NAME As String = "SpdMakeNamedStyle"

        ' Registers the styles in a fixed sequence and stops at the first helper call that does
        ' not return FK01.RTN_OK, returning -255. PO_ErrMsg is passed ByRef into each helper, so
        ' whatever text that helper leaves in it is what the caller receives. Nothing here removes
        ' styles added before the failing call.
        Try
            ' Cleared first so that a fully successful run hands back an empty message.
            PO_ErrMsg = ""

            ' Check box style, centred both ways; SetSpdInfo gives it to DelChk and CHECK_MK.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> FK01.RTN_OK Then
                Return -255
            End If
            ' The three text styles differ only in horizontal alignment (left, centre, right); all
            ' pass 255 and True for the same two arguments.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> FK01.RTN_OK Then
                Return -255
            End If
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> FK01.RTN_OK Then
                Return -255
            End If
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> FK01.RTN_OK Then
                Return -255
            End If

            ' Date style using the library's LongDate format, centred.
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> FK01.RTN_OK Then
                Return -255
            End If
            ' Amount style with 0 as the third argument and a range of minus to plus 99999999999.
            ' IRI_SUR, CASE_SUR, KIN, ZEIOFF, ZEI and Hin_HIRI_SUR all take this style name in
            ' SetSpdInfo.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If

            ' Integer style with the narrower range of plus or minus 999999999, and False where
            ' the amount style passes True. SetSpdInfo gives it to hidden sequence numbers, flags
            ' and ZEIRIT.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            ' Matches the integer style except that the seventh argument is False and LeadingZero
            ' is No; only JLINE_NO uses it.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            ' SUR, and JUR after it, take their third argument from FK01 (gKetaSUR_SYOSU_DISP and
            ' gKetaJUR_SYOSU_DISP) rather than a constant, with a range of plus or minus 9999999.
            ' What they register therefore depends on those FK01 values at the moment this runs.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            '# 2023.10.18I 数量改修対応 Start ############
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            '# 2023.10.18I #############################

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            ' Registered with the same arguments as the TANKA style just above. Both read their
            ' third argument from FK01.gKetaTANKA_SYOSU_DISP and allow plus or minus 999999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If
            ' GAI_KIN repeats the KIN amount arguments exactly under its own name. Getting past
            ' this check means every helper call returned FK01.RTN_OK.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                                                                                                                                                        <> FK01.RTN_OK Then
                Return -255
            End If

            '　　正常終了
            Return FK01.RTN_OK

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message holds the
            ' exception text, a blank line, this class's type name and this method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        ' Only reached after the catch block; the early failure returns above use the same -255
        ' code.
        Return -255

    End Function

    ''' <summary>
    ''' Ｓｐｒｅａｄ関連情報の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ（戻り値=ABNOMALの場合）</param>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNCTION_NAME As String = "SetSpdInfo"

        ' Builds the field table in two passes. Visible fields get hand-placed positions from a
        ' Select Case, and hidden fields are then packed into the columns after the last visible
        ' one. A fldId value with no case in its loop aborts with -255 and leaves m_SpdInfo partly
        ' filled, so a new fldId value needs a case in the matching loop.
        Try
            PO_ErrMsg = ""

            With m_SpdInfo

                ' Each record takes two grid rows: Dan 0 is the upper row and Dan 1 the lower, and
                ' every Dan assigned below is 0 or 1.
                .DanSuu = 2                        '段数

                ' Both column counts start at zero and grow to the widest position reached in the
                ' loops below.
                .ColCnt_Dsp = 0                     '列数（仮）
                .ColCnt_All = 0

                ' Ids below Count_Dsp are laid out on screen. Ids Count_Dsp to Count_All - 1
                ' are hidden helper fields placed after them.
                .FldCnt_Dsp = fldId.Count_Dsp
                .FldCnt_All = fldId.Count_All

                ' One entry for each id from 0 to FldCnt_All - 1; both loops index this array
                ' directly by fldId value.
                ReDim .Fld(.FldCnt_All - 1)

                ' Cells with no field are given the left-aligned text style and an empty string.
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

            End With

            Dim sh As Integer
            Dim i As Integer

            ' Visible pass. Traced from the cases: column 0 holds DelChk across both rows, column
            ' 1 holds DENKU_RM over NYUUKA_RM, column 8 holds JUR over SUR and column 9 holds
            ' JUR_TANI_NM over TANI_NM. Columns 4, 6, 11 and 12 have a field only in the lower
            ' row, and 15 is the highest column used.
            For sh = 0 To fldId.Count_Dsp - 1
                With m_SpdInfo.Fld(sh)
                    ' Initialize runs before anything is assigned, so members a case does not set,
                    ' such as ColSpan and RowSpan for most fields, keep the values Initialize
                    ' gives them.
                    .Initialize()
                    ' Nm is the enum member's name as text, for example "HIN_CD" for fldId.HIN_CD.
                    .Nm = CType(sh, fldId).ToString
                    .IsDisp = True
                    ' Only DelChk and NYUUKA_RM override this to True among the visible fields.
                    .IsSkip = False
                    ' This defaults to False. Only DENKU_RM, HIN_CD, BIKOU,
                    ' BIKOU2 and CHECK_MK set it True.
                    .CanEditAsNewRow = False

                    Select Case sh
                        Case fldId.DelChk
                            .Retu = 0
                            .Dan = 0
                            ' With RowSpan 2, DelChk fills both rows of column 0, so no other
                            ' field is placed in that column.
                            .RowSpan = 2
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False

                        Case fldId.DENKU_RM
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.NYUUKA_RM
                            .Retu = 1
                            .Dan = 1
                            .IsSkip = True
                            .CellStyleNm = C_STYLENAME_TEXT
                            ' The only text field whose new-row default is a non-empty literal; it
                            ' is also skipped.
                            .ValueAsNewRow = "未納"

                        Case fldId.HIN_CD
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.HIN_NM1
                            .Retu = 2
                            .Dan = 1
                            ' This spans columns 2 and 3 of the lower row, which is why column 3
                            ' holds KIKAKU in the upper row only.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KIKAKU
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.NOUKI_YMD
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_CD
                            .Retu = 5
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_RM
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.G_TANKA_FL
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        Case fldId.IRI_SUR
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_KIN
                            ' Decimal-styled visible fields default to the Decimal 0D. JLINE_NO
                            ' and most integer-styled hidden fields default to the Integer 0, and
                            ' check boxes default to False.
                            .ValueAsNewRow = 0D

                        Case fldId.CASE_SUR
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.JUR
                            .Retu = 8
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.JUR_TANI_NM
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SUR
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D

                        Case fldId.TANI_NM
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.GAI_TANKA
                            .Retu = 10
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GAI_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.GAI_KIN
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_GAI_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.TANKA
                            .Retu = 11
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIN
                            .Retu = 12
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.BIKOU
                            .Retu = 13
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.BIKOU2
                            .Retu = 13
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        Case fldId.JYU_NO
                            .Retu = 14
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""

                        Case fldId.JLINE_NO
                            .Retu = 14
                            .Dan = 1
                            ' JLINE_NO uses the style registered with LeadingZero.No, and its
                            ' new-row default is 0.
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .ValueAsNewRow = 0

                        Case fldId.CHECK_MK
                            .Retu = 15
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True

                        Case fldId.KAZEI_RM
                            .Retu = 15
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' The message says that the fldId enum and this routine's case logic no
                        ' longer agree.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Return -255
                    End Select

                    ' For example, HIN_NM1 gives 2 + 2 = 4. ColCnt_All is kept equal
                    ' to ColCnt_Dsp here so the hidden fields start right after the last visible
                    ' column.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            '　非表示（項目情報のみの項目）

            Dim RetuForHideFld As Integer = m_SpdInfo.ColCnt_Dsp
            ' DanForHideFld starts at -1 so the first hidden field lands in row 0 of column
            ' ColCnt_Dsp. Each step alternates rows 0 and 1 and then moves one column right, so
            ' the first three hidden ids go to (ColCnt_Dsp, 0), (ColCnt_Dsp, 1) and (ColCnt_Dsp +
            ' 1, 0).
            Dim DanForHideFld As Integer = -1

            For i = fldId.Count_Dsp To fldId.Count_All - 1
                DanForHideFld += 1
                If DanForHideFld > 1 Then
                    DanForHideFld = 0
                    RetuForHideFld += 1
                End If

                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString
                    .Retu = RetuForHideFld
                    .Dan = DanForHideFld
                    ' Hidden fields are never displayed, are always skipped and cannot be edited
                    ' on a new row.
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case i

                        '# 2019.10.15A ##########################################
                        Case fldId.HMEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.JDATA_NO
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.JMEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.DENKU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Sou_JIGYOU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KAZEI_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.ZEIRIT
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                            '# ######################################################

                        Case fldId.ZEIOFF
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.ZEI
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.HIN_SYU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_BNR
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Hin_SYOKEIHI_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.Hin_TANI_JUR
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HIRI_SUR
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_ZAIKO_YOUHI
                            .CellStyleNm = C_STYLENAME_INTEGER
                            ' Enum-valued defaults come from FKDef, so a new row starts with
                            ' FKDef's NotNeed here and Mi for NYUUKA_FL.
                            .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                        Case fldId.Hin_JIGYOU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.NYUUKA_FL

                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmNyuukaFl.Mi

                        Case fldId.NyuukaCnt
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0


                        Case fldId.DOUJIHTU_JDATA_NO
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.DOUJIHTU_JMEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        ' Same mismatch handling as in the visible pass.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Return -255
                    End Select

                    ' ColCnt_All ends one past the last hidden column. With an odd number of
                    ' hidden fields, only row 0 of that final column is used.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next
            '　　正常終了
            Return FK01.RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return -255

    End Function

    '''<summary>
    '''ショートカット一括設定（データベース４で脆弱性チェックでサポート期限が切れているコンポーネントを使用しているため）
    '''</summary>
    '''<param name="PO_ErrMsg">エラーメッセージ（戻り値=ABNOMALの場合）
    '''</param>
    '''<remarks>
    '''</remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' A fresh list is built on each call, so repeated calls do not pile up names.
        Dim lstControlNames As New List(Of String)

        ' Collects control names and passes them in one call to CtlDef.SetShortcuts with
        ' GcShortcut1 and False. The non-screen section currently adds nothing, and the screen
        ' section adds only cboEditor_Bikou.
        Try

            PO_ErrMsg = ""

            '***********************************
            '  コントロール名の一覧を作る
            '***********************************
            '-------------------------
            '   非画面項目
            '-------------------------
            lstControlNames.Clear()

            '-------------------------
            '   画面項目
            '-------------------------
            lstControlNames.Add("cboEditor_Bikou")

            ' ToArray hands over a copy of the names in the order they were added.
            CtlDef.SetShortcuts(Me, GcShortcut1, lstControlNames.ToArray, False)

            Return FK01.RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        ' Only reached after an exception; success returns inside the Try.
        Return -255
    End Function


    ''' <summary>
    ''' 導入制御に依存する表示項目などの設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNCTION_NAME As String = "DispSetting_By_DenpyoKinou"

        ' Uses the Dan and Retu values SetSpdInfo assigned to address header cells and flags, so
        ' it depends on SetSpdInfo having run first. Header cells are addressed as row Dan and
        ' column Retu.
        Try
            PO_ErrMsg = ""

            '　規格名称
            With m_SpdInfo.Fld(fldId.KIKAKU)                      '項目名
                ' KIKAKU sits at row 0, column 3, so that header cell gets the title text held in
                ' FK01.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            '　倉庫を使用しない場合
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                ' When the warehouse feature is anything other than Ari, SOUKO_RM is disabled,
                ' hidden, skipped and its header blanked.
                With m_SpdInfo.Fld(fldId.SOUKO_RM)                         '項目名
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                ' SOUKO_CD and the hidden Sou_JIGYOU_CD are only marked IsYuko False; SOUKO_CD
                ' keeps IsDisp True and its header text.
                m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = False
                m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).IsYuko = False
            End If

            ' Unless the setting is Ari, IRI_SUR and CASE_SUR are both switched off. They share
            ' column 7, so both header rows of that column end up blank.
            If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then         '入数ケース
                With m_SpdInfo.Fld(fldId.IRI_SUR)                        '項目名
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With

                With m_SpdInfo.Fld(fldId.CASE_SUR)                           '項目名
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            '----------------------------------
            '   数量のフォーマット設定
            '----------------------------------

            Select Case FK01.gunyTANA_SUR_KBN
                ' Picks the quantity display format: Jur and Nagasa each have their own FK01
                ' format, and any other value, including Sur, falls to the SUR format.
                Case FKDef.genmTanaSurKbn.Jur
                    m_sZaikoSurFormat = FK01.gstrFmtJurSyosuDisp
                Case FKDef.genmTanaSurKbn.Nagasa
                    m_sZaikoSurFormat = FK01.gstrFmtNagasaSyosuDisp
                Case Else
                    m_sZaikoSurFormat = FK01.gstrFmtSurSyosuDisp
            End Select

            Return FK01.RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        ' Only reached after an exception; success returns inside the Try.
        Return -255

    End Function

#End Region

End Class
