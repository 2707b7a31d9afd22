' Defines the layout of this form's two-tier detail spread and then adjusts it to system settings.
' SetSpdInfo fills m_SpdInfo.Fld with a column, tier, cell style and new-row default for each
' field. It handles the visible fields first, then packs hidden fields two per column to their
' right, growing the display and total column counts as it goes. DispSetting_By_DenpyoKinou reads
' those positions to write or blank header cells and to mark fields unused, so it depends on
' SetSpdInfo having run first. Each function returns 0 on success, or -255 with a message in
' PO_ErrMsg.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "スプレッドの項目定義"

    '参照スタイル名定義

    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result whenever a Case Else mismatch leaves the Try or an exception is
        ' caught; only reaching the end of the Try sets 0.
        Dim lngFuncResult As Integer = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                '=================================================================
                '基本的に修正が必要なプロパティはここから ------------------------
                .DanSuu = 2 '段数。
                ' Both column counts start at 0 and are only ever raised by the two loops below,
                ' so they end as the widest extent any field reaches.
                .ColCnt_Dsp = 0 '初期値として0をセット
                .ColCnt_All = 0 '初期値として0をセット
                ' The 32 visible cases in the first loop match FldCnt_Dsp, and the 33 hidden cases
                ' in the second loop bring the total to the 65 in FldCnt_All.
                .FldCnt_Dsp = 32 '表示項目の数
                .FldCnt_All = 65 '全項目の数
                ' Fld gets indexes 0 to 64; a fldId value above 64 used as an index would throw,
                ' and the Catch would return -255.
                ReDim .Fld(.FldCnt_All - 1) '列数でサイズ設定

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                Dim i As Integer
                ' The loop walks every enum value from 0 through HAIFU_KIN, so each value in that
                ' range needs its own Case below; any value without one falls to Case Else and
                ' stops the whole setup.
                For i = 0 To fldId.HAIFU_KIN
                    With m_SpdInfo.Fld(i)
                        ' Each element is reset with Initialize and then given the base flags
                        ' shared by all visible fields; the Select below only overrides what
                        ' differs per field.
                        .Initialize()
                        ' Nm is the enum member's own name, e.g. HTU_NO gives the string "HTU_NO",
                        ' so renaming an enum member changes the field's Nm.
                        .Nm = CType(i, FRM_D31_001.fldId).ToString()
                        .IsDisp = True
                        .IsSkip = False
                        ' Only DENKU_RM, HIN_CD, BIKOU, BIKOU2 and CHECK_MK switch this to True
                        ' below; every other visible field stays not editable on a new row.
                        .CanEditAsNewRow = False

                        Select Case i
                            Case fldId.DelChk 'チェックボックス
                                ' DelChk spans both tiers of column 0 and is the only visible
                                ' field marked as skipped.
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            Case fldId.HTU_NO '発注No
                                ' Fields sharing a Retu stack in one column, with Dan choosing
                                ' tier 0 or tier 1; here HTU_NO takes tier 0 and HLINE_NO tier 1
                                ' of column 1.
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case fldId.HLINE_NO '発注行No
                                .Retu = 1
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                                ' ValueAsNewRow follows the cell style's type: Integer 0 for
                                ' integer styles, Decimal 0D for amount, weight and quantity
                                ' styles, an empty String for text and date styles, and False for
                                ' check cells.
                                .ValueAsNewRow = 0

                            Case fldId.DENKU_RM '伝区
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case fldId.HIN_CD '商品コード
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case fldId.HIN_NM1 '伝票区分
                                .Retu = 3
                                .Dan = 1
                                ' ColSpan 2 makes HIN_NM1 cover columns 3 and 4 in tier 1, below
                                ' HIN_CD and KIKAKU, so Retu 3 plus 2 raises ColCnt_Dsp to at
                                ' least 5.
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.KIKAKU '規格
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.SOUKO_CD '倉庫コード
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.SOUKO_RM '倉庫名
                                .Retu = 5
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.LOT_NO 'LOTNo
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.LOT_RENBAN 'LOT連番
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case fldId.SELL_BY_YMD '賞味期限
                                .Retu = 7
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case fldId.G_TANKA_FL
                                .Retu = 8
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""

                            Case fldId.IRI_SUR
                                .Retu = 9
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.CASE_SUR
                                .Retu = 9
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.JUR '仕入重量
                                .Retu = 10
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case fldId.JUR_TANI_NM '重量単位
                                .Retu = 11
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.SUR '仕入数量
                                ' Case order does not decide layout; SUR sits under JUR in column
                                ' 10 even though JUR_TANI_NM is listed between them.
                                .Retu = 10
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case fldId.TANI_NM '単位
                                .Retu = 11
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.GAI_TANKA '外貨単価 '130E
                                .Retu = 12
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GAI_TANKA '130E
                                .ValueAsNewRow = 0D

                            Case fldId.GAI_KIN '外貨金額 '130E
                                .Retu = 12
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_GAI_KIN '130E
                                .ValueAsNewRow = 0D

                            Case fldId.HAIFU_TANKA
                                .Retu = 13
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_HAIFU_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.TANKA
                                .Retu = 13
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.KIN '金額
                                .Retu = 14
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.BIKOU '備考1
                                .Retu = 15
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case fldId.BIKOU2 'アイテムグループ
                                .Retu = 15
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case fldId.JYU_NO '受注No
                                .Retu = 16
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case fldId.JLINE_NO '受注行No
                                .Retu = 16
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                                .ValueAsNewRow = 0

                            Case fldId.CHECK_MK 'チェック
                                .Retu = 17
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True

                            Case fldId.KAZEI_RM '課税区分
                                .Retu = 17
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.HAIFUGO_KIN '配賦後金額
                                .Retu = 18
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.HAIFU_KIN '配賦金額
                                .Retu = 18
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case Else
                                ' Reached when a value from 0 to HAIFU_KIN has no Case; Exit Try
                                ' skips every later field and the final 0, so the caller gets
                                ' -255, this message and a partly filled Fld.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select

                        '全表示列数は、初期設定時に使用されるので、ここで計算して随時設定しておきます。
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' For example, HIN_NM1 at Retu 3 with ColSpan 2 lifts the count to 5;
                            ' the largest Retu among visible fields is 18, shared by HAIFUGO_KIN
                            ' and HAIFU_KIN.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            ' ColCnt_All is kept equal to ColCnt_Dsp here and only grows past it
                            ' in the hidden-field loop.
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next

                Dim wColIdx As Integer
                Dim wDanIdx As Integer
                wColIdx = m_SpdInfo.ColCnt_Dsp
                ' Hidden fields begin in the first column after the visible ones; wDanIdx starts
                ' at -1 so that the first increment yields tier 0.
                wDanIdx = -1
                'スプレッドの属性に使用する項目（非表示項目）の設定
                For i = fldId.MEI_SEQ To fldId.HtuKin
                    ' wDanIdx cycles 0, 1, 0, 1, and each wrap moves to the next column, packing
                    ' hidden fields two per column to match DanSuu 2. Example: with ColCnt_Dsp =
                    ' C, MEI_SEQ goes to column C tier 0, HDATA_NO to column C tier 1, and HCNTER
                    ' to column C+1 tier 0.
                    wDanIdx += 1
                    If wDanIdx > 1 Then
                        wDanIdx = 0
                        wColIdx += 1
                    End If
                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, FRM_D31_001.fldId).ToString()
                        ' Position comes only from the counters, never from the Case, so
                        ' reordering the enum values between MEI_SEQ and HtuKin moves hidden
                        ' fields to other columns.
                        .Retu = wColIdx
                        .Dan = wDanIdx
                        ' Every hidden field is undisplayed and skipped; the Select below only
                        ' sets its style and new-row default.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case i
                            Case fldId.MEI_SEQ
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.HDATA_NO
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.HCNTER
                                .CellStyleNm = C_STYLENAME_INTEGER
                                ' HCNTER is the only field whose new-row default is -1 rather than
                                ' 0.
                                .ValueAsNewRow = -1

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

                            Case fldId.Hin_JIGYOU_CD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.Hin_SYOKEIHI_FL
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.Hin_LOT_FL
                                .CellStyleNm = C_STYLENAME_INTEGER
                                ' Hin_LOT_FL, Hin_ZAIKO_YOUHI and NYUUKA_FL take their new-row
                                ' defaults from FKDef enum members rather than zero.
                                .ValueAsNewRow = FKDef.genmLotFl.Normal

                            Case fldId.Hin_TANI_JUR
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case fldId.Hin_HIRI_SUR
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.Hin_ZAIKO_YOUHI
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                            Case fldId.LotUriCnt
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.LotNskCnt
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.LotPrdCnt
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.LOT_IN_YMD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.NYUUKA_FL
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmNyuukaFl.Mi

                            Case fldId.NyuukaCnt_Other
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case fldId.NyuukaSur_Other
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case fldId.NyuukaJur_Other
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case fldId.NyuukaKin_Other

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.HMeiNoukiYmd
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case fldId.HtuSur
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case fldId.HtuJur
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case fldId.HtuKin
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case Else
                                ' Same failure path as in the visible loop: a value from MEI_SEQ
                                ' to HtuKin without a Case ends the setup with -255 and this
                                ' message.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select
                    End With

                    ' 最大「列数」を設定
                    If m_SpdInfo.Fld(i).Retu + 1 > m_SpdInfo.ColCnt_All Then
                        ' The total becomes the last hidden column plus 1; 33 hidden fields fill
                        ' 17 columns (the last holds only tier 0), so ColCnt_All ends at
                        ' ColCnt_Dsp + 17.
                        m_SpdInfo.ColCnt_All = m_SpdInfo.Fld(i).Retu + 1
                    End If

                    '次の明細列へ
                Next

            End With

            ' Reached only after both loops finish with no Case Else and no exception.
            lngFuncResult = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that created the StackTrace, so the message
            ' names this class and this function.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name
        End Try

        Return lngFuncResult

    End Function

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Same return convention as SetSpdInfo: 0 on success, -255 with the exception text in
        ' PO_ErrMsg.
        Dim lngFuncResult As Integer = -255
        Dim listCtlNm As New List(Of String)

        Try
            PO_ErrMsg = ""
            ' The list is cleared and refilled on each call, so cboEditor_Bikou is the only name
            ' in the array passed to SetShortcuts.
            listCtlNm.Clear()
            listCtlNm.Add("cboEditor_Bikou")

            ' The form, GcShortcut1, the name array and False are handed on to SetShortcuts
            ' unchanged; what it does with them is decided there.
            Call SetShortcuts(Me, GcShortcut1, listCtlNm.ToArray, False)

            lngFuncResult = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name
        End Try

        Return lngFuncResult

    End Function

#End Region


    ''' <summary>
    ''' Must run after SetSpdInfo: it reads Retu and Dan to locate header cells, and the IsDisp and
    ''' IsSkip values it sets would be reset if SetSpdInfo ran again afterwards.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        Dim lngFuncResult As Integer = -255

        Try
            PO_ErrMsg = ""

            '枝番タイトルの設定
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' ColumnHeader.Cells takes row then column, so Dan picks the header row and Retu
                ' the column; for KIKAKU that is row 0, column 4.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then  '0:あり 1:なし
                '倉庫使用なしの場合

                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    ' SOUKO_RM sits at row 1, column 5, so only the lower header cell is cleared
                    ' and SOUKO_CD's header above it is left in place.
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = False
                m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).IsYuko = False
            End If

            If gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari Then   '0:あり 1:なし
                '入り数(ケース)使用なしの場合
                With m_SpdInfo.Fld(fldId.IRI_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.CASE_SUR)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            ' Set on every call, whatever the two usage settings above are.
            m_sZaikoSurFormat = gstrFmtSurSyosuDisp

            lngFuncResult = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name

        End Try

        ' -255 here means the Catch ran and PO_ErrMsg holds the exception text with the class and
        ' method name.
        Return lngFuncResult
    End Function

End Class
