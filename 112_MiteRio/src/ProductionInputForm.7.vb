' Sets up the main spread grid and header area of the production input form, each step returning
' RTN_OK or RTN_ERR and reporting failure text through PO_ErrMsg. SetSpdInfo fills m_SpdInfo with
' one entry per fldId member: shown fields get fixed column (Retu) and tier (Dan) positions in a
' two-tier row, and hidden fields are packed two per column to the right of them.
' DispSetting_By_DenpyoKinou and SkipSetting_By_C11_KOUMOKU then change IsYuko, IsDisp and IsSkip
' on those same entries. Because SetSpdInfo overwrites IsDisp and IsSkip on every field it covers,
' it must run before those two. SkipSetting reads skip settings from C11_KOUMOKU, per user first
' and then shared. ShrinkHeaderPanel hides header panels that have no visible child and resizes
' HeaderGroup to fit the rest.
Imports ClassLibrary01
Imports ClassLibrary01.Spd.subMain
Imports FarPoint.Win.Spread

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

#Region "定数定義"


#End Region

#Region "変数定義"


#End Region


    ''' <summary>
    ''' スプレッド項目情報を設定します。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Function SetSpdInfo(ByRef) As Integer"
        ' Starts as RTN_ERR so every GoTo Exit_Function and every caught exception returns an
        ' error; only reaching the end of the Try sets RTN_OK.
        Dim iRtn As Integer = RTN_ERR

        Try

            PO_ErrMsg = ""


            '項目１、項目２、項目３の情報を作る
            With m_SpdInfo
                ' Each record spans two grid rows, so every field below uses Dan 0 (upper tier) or
                ' Dan 1 (lower tier).
                .DanSuu = 2
                ' Both column counts start at zero and only grow as fields are placed: ColCnt_Dsp
                ' up to the last shown column, and ColCnt_All also over the hidden columns.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' The displayed field count is taken from MEI_SEQ, so every displayed field
                ' must be a fldId member that comes before MEI_SEQ.
                .FldCnt_Dsp = fldId.MEI_SEQ
                .FldCnt_All = fldId.Count_All
                ' Sized so that each fldId value is directly an index into Fld, which the other
                ' methods rely on when they write m_SpdInfo.Fld(fldId.X).
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With


            Dim fldCnt As Integer = 0
            ' This loop covers fldId values 0 to CHECK_MK, and the second loop covers MEI_SEQ
            ' to Count_All - 1. A fldId member outside both ranges is never initialized. A member
            ' inside a range but without a Case makes the function return RTN_ERR.
            Do While fldCnt <= fldId.CHECK_MK
                With m_SpdInfo.Fld(fldCnt)
                    .Initialize()
                    ' Nm is the enum member's own name, for example "HIN_CD", so field names
                    ' always match fldId names.
                    .Nm = CType(fldCnt, fldId).ToString
                    ' Defaults for every shown field; only the Case branches below override them.
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False

                    Select Case fldCnt
                        Case fldId.DelChk
                            .Retu = 0
                            .Dan = 0
                            ' DelChk spans both tiers of column 0, so no other field may use
                            ' Retu 0. IsSkip keeps the cursor off it.
                            .RowSpan = 2
                            .IsSkip = True
                            ' DelChk and CHECK_MK use the check style and start new rows as False,
                            ' while the other cells start as "" or zero.
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False

                        Case fldId.DENKU_RM
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            ' CanEditAsNewRow is True only for DENKU_RM, HIN_CD, BIKOU, BIKOU2 and
                            ' CHECK_MK. Every other field keeps the False set above.
                            .CanEditAsNewRow = True

                        Case fldId.HIN_CD
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            .CanEditAsNewRow = True

                        ' HIN_NM1 spans columns 2 and 3 in the lower tier, under HIN_CD and
                        ' KIKAKU, so no other field may sit at Dan 1 in column 3.
                        Case fldId.HIN_NM1
                            .Retu = 2
                            .Dan = 1
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KIKAKU
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_CD
                            .Retu = 4
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_RM
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.LOT_NO
                            .Retu = 5
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' LOT_RENBAN starts new rows at integer 0, and its style hides zero, so a
                        ' new row shows it blank.
                        Case fldId.LOT_RENBAN
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .ValueAsNewRow = 0

                        ' Columns 6, 7, 9, 11 and 12 place a field only in the lower tier, leaving
                        ' their upper tier without a field.
                        Case fldId.SELL_BY_YMD
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case fldId.G_TANKA_FL
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT_MID
                            .ValueAsNewRow = ""

                        ' Quantity and weight pairs share a column, with the KOUSEI_ value above
                        ' the plain one; their new-row values are Decimal (0D), not Integer.
                        Case fldId.KOUSEI_SUR
                            .Retu = 8
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D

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

                        Case fldId.KOUSEI_JUR
                            .Retu = 10
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.JUR
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_JUR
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

                        Case fldId.CHECK_MK
                            .Retu = 14
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True

                        ' Reached for a fldId value in 0..CHECK_MK that has no Case; the jump
                        ' skips the RTN_OK assignment, so the function fails.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo Exit_Function
                    End Select

                    ' Tracks the right edge of the shown area: HIN_NM1 at Retu 2 with ColSpan 2
                    ' raises the count to 4 if it was lower.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        ' ColCnt_All is kept equal to ColCnt_Dsp here so the hidden fields below
                        ' start right after the last shown column.
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With

                fldCnt = fldCnt + 1
            Loop


            '項目４、項目５の情報を作る
            Dim iWorkRetu As Integer
            Dim iWorkDan As Integer

            ' Hidden fields start at the first column past the shown ones; iWorkDan starts at -1
            ' so the first increment gives tier 0.
            iWorkRetu = m_SpdInfo.ColCnt_Dsp
            iWorkDan = -1

            fldCnt = fldId.MEI_SEQ
            Do While fldCnt <= fldId.Count_All - 1
                iWorkDan = iWorkDan + 1

                ' Fills tier 0 and then tier 1 before moving right: with ColCnt_Dsp 15, the first
                ' three hidden fields land at (15,0), (15,1) and (16,0).
                If iWorkDan > 1 Then
                    iWorkDan = 0
                    iWorkRetu = iWorkRetu + 1
                End If

                With m_SpdInfo.Fld(fldCnt)
                    .Initialize()
                    .Nm = CType(fldCnt, fldId).ToString
                    .Retu = iWorkRetu
                    .Dan = iWorkDan
                    ' Hidden fields are never shown and the cursor always skips them; SkipSetting
                    ' may set IsSkip again, which changes nothing for them.
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case fldCnt
                        Case fldId.MEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.DENKU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_BNR
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' These flag fields start new rows at FKDef enum defaults and are held
                        ' with the integer cell style.
                        Case fldId.Hin_LOT_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmLotFl.Normal

                        Case fldId.Hin_TANI_JUR
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HIRI_SUR
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_ZAIKO_YOUHI
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                        Case fldId.Hin_GENKA_HOU
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmGenkaHou.StandardCost

                        Case fldId.Hin_KNG_HSU_FL
                            '← 20191230 「D26：全項目の標準金額再計算(GM_HIN_K)」プロシージャ新設に伴い追加
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = FKDef.genmKngHsuFl.Down

                        Case fldId.LOT_IN_YMD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo Exit_Function
                    End Select

                    ' Only ColCnt_All grows here, so the hidden columns lie past ColCnt_Dsp and
                    ' are counted in the total alone.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If

                End With

                fldCnt = fldCnt + 1
            Loop


            ' Reached only when both loops have found a Case for every field in their ranges.
            iRtn = RTN_OK
' The label sits inside the Try, so a GoTo here skips the RTN_OK assignment and leaves through End
' Try with the error code.
Exit_Function:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this method
            ' and its class after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' ショートカットキーをすべて設定します。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Function SetShortcutsAll(ByRef) As Integer"
        Dim iRtn As Integer = RTN_ERR
        ' Holds the names of the controls handed to CtlDef.SetShortcuts; it is cleared first so
        ' only the names added below are passed.
        Dim arrCtlNm As New List(Of String)

        Try

            PO_ErrMsg = ""


            'コンボボックスにはすべてオートドロップダウンを設定する
            arrCtlNm.Clear()
            arrCtlNm.Add("cboEditor_Bikou")

            ' Passes the form, its GcShortcut1 component and the name list, with False as the last
            ' argument; the effect is decided inside CtlDef.SetShortcuts.
            CtlDef.SetShortcuts(Me, GcShortcut1, arrCtlNm.ToArray, False)


            ' No check is made on the result of SetShortcuts, so only an exception can make this
            ' function fail.
            iRtn = RTN_OK
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 呼び出し経路に応じて表示設定を行います。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Function DispSetting_By_DenpyoKinou(ByRef) As Integer"
        Dim iRtn As Integer = RTN_ERR

        Try

            PO_ErrMsg = ""


            '規格項目タイトルをセットする
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' The column header is addressed by the same (Dan, Retu) as the field, so KIKAKU's
                ' title goes to header row 0, column 3, as placed by SetSpdInfo.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With


            '使用可否フラグが「使わない」のときは、表示を制限する
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                '使用可否フラグが「使う」以外のときは、倉庫の表示を抑止する
                lblSouko_Title.Visible = False
                txtSoukoRm.Enabled = False
                txtSoukoRm.Visible = False

                ' SOUKO_RM is made invalid, hidden and skipped, and its header cell at row 1,
                ' column 4 is blanked.
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With

                ' SOUKO_CD only loses IsYuko; its IsDisp and IsSkip stay as SetSpdInfo set them.
                m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = False
            End If


            ' Picks the stock quantity display format from the shelf quantity kind: weight,
            ' length, or the plain quantity format for any other value.
            Select Case FK01.gunyTANA_SUR_KBN
                Case FKDef.genmTanaSurKbn.Jur
                    m_sZaikoSurFormat = FK01.gstrFmtJurSyosuDisp    '重量形式

                Case FKDef.genmTanaSurKbn.Nagasa
                    m_sZaikoSurFormat = FK01.gstrFmtNagasaSyosuDisp '長さ形式

                Case Else
                    m_sZaikoSurFormat = FK01.gstrFmtSurSyosuDisp    '数量形式

            End Select


            iRtn = RTN_OK
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Ｃ１１＿項目テーブルを参照し、スキップ対象項目を設定します。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Function SkipSetting_By_C11_KOUMOKU(ByRef) As Integer"
        Dim iRtn As Integer = RTN_ERR
        Dim sSQL As String
        Dim sKoumokuNm As String
        Dim ireccnt As Integer
        Dim dbRcd As DataSet = Nothing
        Dim dbRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""
            sSQL = ""
            ' Reads the current user's enabled rows (SIYO_KBN 1) for slip kind 'A' and the current
            ' company; single quotes in the user and company codes are doubled to keep the
            ' literals closed.
            sSQL = "SELECT"
            sSQL = sSQL & " A.* "
            sSQL = sSQL & "FROM"
            sSQL = sSQL & " C11_KOUMOKU AS A "
            sSQL = sSQL & "WHERE"
            sSQL = sSQL & " A.DEN_BNR_CD = 'A' AND"
            sSQL = sSQL & " A.TAN_CD = '" & Replace(FK01.gstrInpMan, "'", "''") & "' AND"
            sSQL = sSQL & " A.SIYO_KBN = 1 AND"
            sSQL = sSQL & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dbRcd = New DataSet
            ' ExecuteAdapter fills dbRcd; Ok means rows were read, Inv is handled as "no rows",
            ' and any other result fails the function.
            dbRet = FK01.gcnnMain.ExecuteAdapter(sSQL, dbRcd, "")
            Select Case dbRet
                Case Com01Def.Com01Err.Ok
                    '項目スキップテーブルをもとにスキップ項目を設定する

                Case Com01Def.Com01Err.Inv
                    '担当者別の設定がないときは共通の設定を読み込む
                    sSQL = ""
                    sSQL = "SELECT"
                    sSQL = sSQL & " A.* "
                    sSQL = sSQL & "FROM"
                    sSQL = sSQL & " C11_KOUMOKU AS A "
                    sSQL = sSQL & "WHERE"
                    sSQL = sSQL & " A.DEN_BNR_CD = 'A' AND"
                    ' RTRIM(A.TAN_CD) = '' selects the shared rows whose user code is blank or
                    ' only spaces.
                    sSQL = sSQL & " RTRIM(A.TAN_CD) = '' AND"
                    sSQL = sSQL & " A.SIYO_KBN = 1 AND"
                    sSQL = sSQL & " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

                    ' A new DataSet replaces the first one, so the loop below reads only the
                    ' shared rows.
                    dbRcd = New DataSet
                    dbRet = FK01.gcnnMain.ExecuteAdapter(sSQL, dbRcd, "")
                    Select Case dbRet
                        Case Com01Def.Com01Err.Ok
                            '項目スキップテーブルをもとにスキップ項目を設定する

                        Case Com01Def.Com01Err.Inv
                            ' With neither user rows nor shared rows, no skip settings apply and
                            ' the function still succeeds.
                            iRtn = RTN_OK
                            GoTo Exit_Function

                        Case Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            GoTo Exit_Function

                    End Select
                Case Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    GoTo Exit_Function

            End Select

            ' Rows come from whichever query returned Ok; only rows with CHECK_FL equal to 1
            ' change anything.
            For ireccnt = 0 To dbRcd.Tables(0).Rows.Count - 1
                ' CInt on a DBNull CHECK_FL throws, which the Catch turns into RTN_ERR with the
                ' exception message.
                If CInt(dbRcd.Tables(0).Rows(ireccnt).Item("CHECK_FL")) = 1 Then
                    'チェックがついている項目をスキップに変更する
                    sKoumokuNm = Trim(dbRcd.Tables(0).Rows(ireccnt).Item("KOUMOKU"))


                    ' Names ending in _HD, and a few other header names, clear TabStop on header
                    ' controls, while grid names set IsSkip on the field; any unlisted name is
                    ' ignored.
                    Select Case sKoumokuNm
                        Case "JYU_NO"
                            OrderNoBox.TabStop = False

                        Case "DEN_YMD"
                            txtDenYmd.TabStop = False

                        Case "TAN_CD"
                            txtTanCd.TabStop = False

                        Case "START_YMD"
                            txtStartYmd.TabStop = False

                        Case "END_YMD"
                            txtEndYmd.TabStop = False

                        Case "SOUKO_RM"
                            txtSoukoRm.TabStop = False

                        Case "LOT_NO_HD"
                            txtLotNo.TabStop = False

                        ' "SELL_BY_YMD" targets the header text box; the grid field of the same
                        ' name is reached through "Bd_SELL_BY_YMD".
                        Case "SELL_BY_YMD"
                            txtSellByYmd.TabStop = False

                        Case "SUR_HD"
                            txtSur.TabStop = False

                        Case "JUR_HD"
                            txtJur.TabStop = False

                        Case "TANKA_HD"
                            txtTanka.TabStop = False

                        Case "KIKAKU_HD"
                            txtKikaku.TabStop = False

                        Case "TANI_NM_HD"
                            cboTaniNm.TabStop = False

                        Case "BIKOU_HD"
                            txtBikou.TabStop = False

                        Case "MEMO"
                            txtMemo.TabStop = False

                        Case "JYU_NO_HD"
                            OrderNoHeaderText.TabStop = False

                        Case "DENKU_CD"
                            m_SpdInfo.Fld(fldId.DENKU_CD).IsSkip = True

                        Case "HIN_NM1"
                            m_SpdInfo.Fld(fldId.HIN_NM1).IsSkip = True

                        Case "KIKAKU"
                            m_SpdInfo.Fld(fldId.KIKAKU).IsSkip = True

                        Case "SOUKO_CD"
                            m_SpdInfo.Fld(fldId.SOUKO_CD).IsSkip = True

                        Case "LOT_NO"
                            m_SpdInfo.Fld(fldId.LOT_NO).IsSkip = True

                        Case "Bd_SELL_BY_YMD"
                            m_SpdInfo.Fld(fldId.SELL_BY_YMD).IsSkip = True

                        Case "G_TANKA_FL"
                            m_SpdInfo.Fld(fldId.G_TANKA_FL).IsSkip = True

                        Case "KOUSEI_SUR"
                            m_SpdInfo.Fld(fldId.KOUSEI_SUR).IsSkip = True

                        Case "SUR"
                            m_SpdInfo.Fld(fldId.SUR).IsSkip = True

                        Case "TANI_NM"
                            m_SpdInfo.Fld(fldId.TANI_NM).IsSkip = True

                        Case "KOUSEI_JUR"
                            m_SpdInfo.Fld(fldId.KOUSEI_JUR).IsSkip = True

                        Case "JUR"
                            m_SpdInfo.Fld(fldId.JUR).IsSkip = True

                        Case "TANKA"
                            m_SpdInfo.Fld(fldId.TANKA).IsSkip = True

                        Case "KIN"
                            m_SpdInfo.Fld(fldId.KIN).IsSkip = True

                        ' One BIKOU row skips both remark fields, upper tier and lower tier.
                        Case "BIKOU"
                            m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True
                            m_SpdInfo.Fld(fldId.BIKOU2).IsSkip = True

                        Case "CHECK_MK"
                            m_SpdInfo.Fld(fldId.CHECK_MK).IsSkip = True

                    End Select

                End If
            Next

            iRtn = RTN_OK
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Disposal runs on every exit path, and any error it raises is swallowed so the return
            ' value is kept.
            Try
                If Not dbRcd Is Nothing Then
                    dbRcd.Dispose()
                    dbRcd = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' ヘッダーパネルの表示／非表示状態と発注ヘッダーパネルに表示されているコントロール数に応じて伝票ヘッダーグループの高さを再設定し表示を詰めます。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Function ShrinkHeaderPanel(ByRef) As Integer"
        Dim iRtn As Integer = RTN_ERR
        Dim ctl As Control = New Control
        Dim ctl2 As Control = New Control
        Dim VisibleFlag As Boolean
        ' OverIndex starts at 0, so with no visible panel HeaderGroup's height becomes just 37.
        Dim OverIndex As Integer = 0

        Try

            PO_ErrMsg = ""

            '表示中のコントロールがないパネルを非表示にする
            For Each ctl In HeaderPanel.Controls
                ' Matches by exact type name, so a control of a type derived from Panel is not
                ' treated as a panel here.
                If ctl.GetType().Name = "Panel" Then

                    VisibleFlag = False
                    For Each ctl2 In ctl.Controls
                        If ctl2.Visible = True Then
                            VisibleFlag = True
                            Exit For
                        End If
                    Next
                    ' Panels are shown again once any child is visible, so a repeated call
                    ' reflects the children's current state.
                    If VisibleFlag = False Then
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If

                End If
            Next


            ' Top and Height are read only from Panels that are visible, so those hidden just above are skipped.
            For Each ctl In HeaderPanel.Controls
                ' Records the lowest bottom edge: panels ending at 60 and 95 give OverIndex 95,
                ' and HeaderGroup's height becomes 95 + 37 = 132.
                If ctl.GetType().Name = "Panel" AndAlso ctl.Visible = True Then
                    With ctl

                        'コントロールの下部に最も下に張り出したコントロールの底の位置を求める
                        If .Top + .Height > OverIndex Then OverIndex = .Top + .Height

                    End With
                End If
            Next


            '区分ヘッダーパネルの張り出しにコントロール上下間の余白の高さを加算して
            '伝票ヘッダーグループの高さを再設定する
            HeaderGroup.Height = OverIndex + 37

            ' Success depends only on no exception being raised; the resize above has always taken
            ' place by this point.
            iRtn = RTN_OK
Exit_Function:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return iRtn

    End Function

End Class
