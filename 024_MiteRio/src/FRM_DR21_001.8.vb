' Shows the detail lines of one stored history entry in the Spread grid `spd1_Main`, lets the user
' step between entries, and opens the file path shown in a link label. `SetSpdFromList` writes a
' list of detail records into the grid; it first calls `SpdResizeRowCount`, which sizes the grid
' from `m_Rireki(m_nRirekiPos)`, so the list passed in should be that entry's `Bd`. The navigation
' routine moves the shared `m_nRirekiPos` index and then calls `RefreshRireki` to redraw. Each
' record fills `m_SpdInfo.DanSuu` grid rows, and each field's cell is located through
' `m_SpdInfo.Fld` indexed by `fldId`. Failures come back as -255 plus a message, or are shown in a
' message box.
Imports MiteRio.FKCom

Partial Public Class FRM_DR21_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"
#End Region

#Region "デリゲート"
    '-------------------------------------------------------------
    '   類      :   デリゲート
    '-------------------------------------------------------------
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
#End Region

#Region "列挙体"
    '-------------------------------------------------------------
    '   類      :   色分け区分[列挙体]
    '-------------------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' 初期化エラー
        ''' </summary>
        InitErr = 0
        ''' <summary>
        ''' キー入力
        ''' </summary>
        KeyInp
        ''' <summary>
        ''' 履歴表示
        ''' </summary>
        RirekiDsp
        ''' <summary>
        ''' 速攻表示
        ''' </summary>
        QuickDsp
    End Enum

    ''' <summary>
    ''' With the Flags attribute, `Ok` is zero and so cannot be tested as a set bit; only `Err` is
    ''' an actual flag.
    ''' </summary>
    <Flags()>
    Private Enum bgKickResult
        ''' <summary>
        ''' Ok
        ''' </summary>
        Ok = &H0

        ''' <summary>
        ''' Err
        ''' </summary>
        Err = &H1
    End Enum

    ''' <summary>
    ''' Only the zero value `Empty` is declared, so a `TaskType` built from this enum carries no
    ''' flags.
    ''' </summary>
    <Flags()>
    Private Enum bgKickType
        Empty = &H0
    End Enum

    ''' <summary>
    ''' Indexes into `m_SpdInfo.Fld`, where each entry gives `Dan` (the row offset inside a record's
    ''' block of rows) and `Retu` (the column) for that field.
    ''' </summary>
    Private Enum fldId
        DENKU_RM = 0                       '00、strDENKU_CD      As String             '伝区摘要
        NYUUKA_RM                          '01、strNYUUKA_FL_NM  As String             '入荷摘要
        HIN_CD                             '02、strHIN_CD        As String             '品目_CD
        HIN_NM1                            '03、strHIN_NM1       As String             '品目名
        KIKAKU                             '04、strKIKAKU        As String             '規格
        NOUKI_YMD                          '05、strNOUKI_YMD     As String             '納期
        SOUKO_CD                           '06、strSOUKO_CD      As String             '倉庫_CD
        SOUKO_RM                           '07、strSOUKO_RM      As String             '倉庫摘要
        G_TANKA_FL                         '08、strG_TANKA_FL    As String             '外貨単価入力FL
        IRI_SUR                            '09、dcmIRI_SUR       As Decimal            '入数
        CASE_SUR                           '10、dcmCASE_SUR      As Decimal            'ケース数
        JUR                                '11、dcmJUR           As Decimal            '受
        SUR                                '12、dcmSUR           As Decimal            '数
        JUR_TANI_NM                        '13、strJUR_TANI_NM   As String             '受単位NM
        TANI_NM                            '14、strTANI_NM       As String             '単位NM
        GAI_TANKA                          '15、dcmGAI_TANKA     As Decimal            '外貨単価
        GAI_KIN                            '16、dcmGAI_KIN       As Decimal            '外貨金額
        TANKA                              '17、dcmTANKA         As Decimal            '単価
        KIN                                '18、dcmKIN           As Decimal            '金額
        BIKOU                              '19、strBIKOU         As String             '備考
        BIKOU2                             '20、strBIKOU         As String             '備考２
        JYU_NO                             '21、strJYU_NO        As String             '受注番号
        JLINE_NO                           '22、intJLINE_NO      As Integer            '受注行番号

        CHECK_MK                           '23、bolCHECK_MK      As Boolean            '照合マーク
        KAZEI_RM                           '24、strKAZEI_RM      As String
        Dummy                              '*、ダミー
        ''' <summary>
        ''' `Count_Dsp` aliases `Dummy`, so it equals 25: the number of members from `DENKU_RM` (0)
        ''' through `KAZEI_RM` (24).
        ''' </summary>
        Count_Dsp = Dummy                  '画面表示項目数

        ''' <summary>
        ''' Numbering continues after `Count_Dsp`, so `Count_All` is 26.
        ''' </summary>
        Count_All                          '26、全項目数
    End Enum


#End Region

#Region "構造体"

    '-------------------------------------------------------------
    '   類      :   バックグラウンド起動情報[構造体]
    '-------------------------------------------------------------
    Private Structure typBgKickInfo
        ''' <summary>
        ''' Holds the state of one background launch; `Initialize` puts every field back to an empty
        ''' state.
        ''' </summary>
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public DoujiHtuIdx As Integer
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            ' -1 is used instead of 0 so that a reset record cannot be mistaken for one that
            ' points at index 0.
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    '-------------------------------------------------------------
    '   類      :   明細ワーク[構造体]
    '-------------------------------------------------------------
    Private Structure typBd
        '発注明細データ項目
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public NYUUKA_FL As genmNyuukaFl
        Public NYUUKA_FL_NM As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public NOUKI_YMD As String
        Public G_TANKA_FL As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public JUR As Decimal
        Public SUR As Decimal
        Public HIN_SYU_CD As String              '品種_CD
        Public HIN_SYU_RM As String              '品種摘要
        Public TANI_NM As String              '単位NM
        Public JUR_TANI_NM As String              '受単位NM
        Public KAZEI_CD As String
        Public KAZEI_RM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public BIKOU As String
        Public BIKOU2 As String
        Public JYU_NO As String
        Public JLINE_NO As Integer

        ''' <summary>
        ''' Stored as an Integer and converted with `CBool` when shown, so any nonzero value
        ''' displays as checked.
        ''' </summary>
        Public CHECK_MK As Integer
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
    End Structure

    '-------------------------------------------------------------
    '   類      :   伝票ワーク[構造体]
    '-------------------------------------------------------------
    Private Structure typHd

        ''' <summary>
        ''' Header record of a slip; its detail lines live in `Bd`, and `SetSpdFromList` takes such
        ''' a list.
        ''' </summary>
        Public KAISYA_CD As String

        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public TIKU_CD As String
        Public TIKU_NM As String
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public TAN_CD As String
        Public TAN_RM As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public JIGYOU_RM As String
        Public KENMEI As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public MEMO As String
        Public FILE_PATH As String
        Public DENHA_FL As Integer
        Public LOG_FL As genmLogKbn
        Public IMPORT_FL As Integer
        Public MNT_PG_ID As String
        Public MNT_PC_NM As String
        Public MNT_YMD As String
        Public INPMAN As String
        Public INPMAN_RM As String
        Public CNTER As Integer
        Public ZEIOFF_Sum As Decimal
        Public ZEI_Sum As Decimal
        Public IKKATUZEI_TaxLine As Decimal

        Public ZEI_Denpyo As Decimal
        Public KIN_Sum As Decimal
        Public GokeiKin As Decimal
        Public Gaika_Sum As Decimal

        ''' <summary>
        ''' A List is a reference type, so copying a `typHd` value shares the same detail list
        ''' rather than duplicating it. The field is `Nothing` until a list is assigned.
        ''' </summary>
        Public Bd As List(Of typBd)

    End Structure

#End Region

#Region "フォームワークエリア"
    '-------------------------------------------------------------
    '   類      :   共通変数[Private]
    '-------------------------------------------------------------

    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked

        ' An empty message at the end means success, and the Finally block then shows nothing.
        Dim strErrMsg As String = ""

        Try

            ' A label that is blank after trimming opens nothing.
            If lblFilePath.Text.Trim() <> "" Then

                COM08_OpenFile(lblFilePath.Text.Trim())

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and handler name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally

            If strErrMsg <> "" Then
                ' Shown from Finally, so the error still appears even though the exception was
                ' caught above.
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 on success, or -255 with the reason in `PO_ErrMsg`. Before writing any cell it
    ''' resizes the grid through `SpdResizeRowCount` and stops if that returns nonzero. Rows are
    ''' reused between calls, so cells are overwritten in place rather than cleared.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of typBd), ByVal PI_TukaCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim nRow As Integer
        Dim nTuka As Integer = -1
        Dim tanka_keta As Integer = 0
        Dim kin_keta As Integer = 0

        Try

            PO_ErrMsg = ""

            ' Looks up the decimal places for unit price and amount for this currency code.
            nTuka = FK25_GetTukaIdx(m_TukaLst, PI_TukaCd)
            ' A negative index means the currency was not found, and both digit counts stay at 0,
            ' so foreign amounts show as whole numbers.
            If 0 <= nTuka Then
                With m_TukaLst(nTuka)
                    tanka_keta = .TANKA_KETA
                    kin_keta = .KIN_KETA
                End With
            End If
            ' 伝票行数
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then Exit Try

            ' Spread 表示
            With m_SpdInfo
                '上下品目対応
                For listIDX = 0 To PI_Bd.Count - 1 Step 1
                    ' Each record starts `DanSuu` rows below the previous one. For example, with
                    ' `DanSuu` = 2, record index 3 starts at row 6, and a field with `Dan` = 1
                    ' lands on row 7.
                    nRow = listIDX * .DanSuu
                    ' Decimal places are set per record before the values are written, because
                    ' they depend on the currency. If the cell is not a `CurrencyCellType`, the
                    ' cast throws and the fill ends with -255.
                    CType(Me.spd1_Main.Cells(nRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = tanka_keta
                    CType(Me.spd1_Main.Cells(nRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = kin_keta

                    '行NO
                    spd1_Main.RowHeader.Cells(nRow, 0).Value = PI_Bd(listIDX).LINE_NO
                    '伝票摘要
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(listIDX).DENKU_RM, False)
                    '入荷摘要
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.NYUUKA_RM).Dan, .Fld(fldId.NYUUKA_RM).Retu, PI_Bd(listIDX).NYUUKA_FL_NM, False)

                    '品目_CD
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(listIDX).HIN_CD, False)
                    '品目名
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(listIDX).HIN_NM1, False)
                    '規格
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(listIDX).KIKAKU, False)

                    ' When warehouse use is not enabled, these two cells are not written at all.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        '倉庫_CD
                        SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(listIDX).SOUKO_CD, False)
                        '倉庫摘要
                        SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(listIDX).SOUKO_RM, False)
                    End If
                    '納期
                    SetCellValue_Date(spd1_Main, nRow + .Fld(fldId.NOUKI_YMD).Dan, .Fld(fldId.NOUKI_YMD).Retu, PI_Bd(listIDX).NOUKI_YMD, False)

                    '外貨単価入力FL
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu, PI_Bd(listIDX).G_TANKA_FL, False)

                    ' Quantity-per-case and case count are written only when that option is
                    ' enabled; otherwise those cells keep whatever they held before.
                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        '入数
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu, PI_Bd(listIDX).IRI_SUR, False)
                        'ケース数
                        SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu, PI_Bd(listIDX).CASE_SUR, False)

                    End If

                    '数
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(listIDX).SUR, False)

                    '単位NM
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(listIDX).TANI_NM, False)
                    '課税摘要
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(listIDX).KAZEI_RM, False)
                    '単価
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(listIDX).TANKA, False)
                    '金額
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(listIDX).KIN, False)

                    '受
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu, PI_Bd(listIDX).JUR, False)

                    '受単位NM
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.JUR_TANI_NM).Dan, .Fld(fldId.JUR_TANI_NM).Retu, PI_Bd(listIDX).JUR_TANI_NM, False)

                    '外貨単価
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, PI_Bd(listIDX).GAI_TANKA, False)
                    '外貨金額
                    SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, PI_Bd(listIDX).GAI_KIN, False)


                    '備考
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(listIDX).BIKOU, False)
                    '備考２
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu, PI_Bd(listIDX).BIKOU2, False)

                    '受注番号
                    SetCellValue_String(spd1_Main, nRow + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, PI_Bd(listIDX).JYU_NO, False)

                    '受注行番号
                    SetCellValue_Integer(spd1_Main, nRow + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu, PI_Bd(listIDX).JLINE_NO, False)

                    '送信済、未送信
                    SetCellValue_Boolean(spd1_Main, nRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, CBool(PI_Bd(listIDX).CHECK_MK), False)

                    ' The colour covers every row of the record's block, from column 0 to the last
                    ' displayed column.
                    If PI_Bd(listIDX).DENKU_CD = "091" Then
                        '手数料行の色を変える
                        spd1_Main.Cells(nRow, 0, nRow + (.DanSuu - 1), .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Blue
                    Else
                        ' Resetting to black is needed because rows are reused. Without it, a row
                        ' that was blue for an earlier entry would stay blue.
                        spd1_Main.Cells(nRow, 0, nRow + (.DanSuu - 1), .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Black
                    End If


                Next

            End With

            ' Reached only when the resize succeeded and no cell write threw.
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
        End Try

        ' Assigning to the function name sets the return value.
        SetSpdFromList = rtn

    End Function

    ''' <summary>
    ''' Makes the grid hold exactly `Bd.Count` × `DanSuu` rows for the current history entry.
    ''' Returns 0 on success, or -255 with a message.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""


            With m_SpdInfo

                Dim SheetViewRowCount As Integer
                Dim NeedRowCount As Integer

                SheetViewRowCount = spd1_Main.RowCount
                ' If `m_nRirekiPos` is outside `m_Rireki`, this throws and the method returns
                ' -255. For example, 3 records with `DanSuu` = 2 need 6 rows.
                NeedRowCount = m_Rireki(m_nRirekiPos).Bd.Count * .DanSuu

                If SheetViewRowCount > NeedRowCount Then
                    ' Extra rows are cut from the end. A grid of 8 rows that needs 6 drops rows 6
                    ' and 7.
                    spd1_Main.RowCount = NeedRowCount
                ElseIf SheetViewRowCount < NeedRowCount Then

                    ' Growth starts at the first missing row. A grid of 2 rows that needs 6 begins
                    ' adding at index 2.
                    Dim IDX As Integer = SheetViewRowCount
                    While IDX < NeedRowCount
                        ' After each `AddNewRow`, the rows at `IDX` and `IDX + 1` are treated as a
                        ' record's upper and lower rows and given the alternating back colours.
                        SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, IDX, SpdComm2.cellBorderType.Meisai_Top, Nothing)
                        With spd1_Main
                            '偶数行（上段）
                            .Cells(IDX, 0, IDX, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                            '奇数行（下段）
                            .Cells(IDX + 1, 0, IDX + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                        End With
                        ' `IDX` is re-read from the grid rather than incremented, so the loop
                        ' advances by however many rows `AddNewRow` actually appended.
                        IDX = spd1_Main.RowCount
                    End While
                End If
            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
        End Try

        SpdResizeRowCount = rtn

    End Function

#End Region

    ''' <summary>
    ''' 移動ボタン押下時(伝票移動ボタン共通)
    ''' </summary>
    ''' <param name="PI_Button">移動ボタン</param>
    ''' <remarks></remarks>
    Private Sub SubMoveBtnSyori(PI_Button As System.Windows.Forms.Button)

        ' Chooses the new `m_nRirekiPos` by the clicked button's name, then redraws through
        ' `RefreshRireki`, which reports any problem in `strErrMsg`.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Button.Name
                '--------------------------------------------------------------------------
                '先頭
                '--------------------------------------------------------------------------
                Case btnMoveFirst.Name
                    ' Already at the first entry, it beeps and leaves without redrawing.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        ' Exit Sub inside the Try still runs Finally, but the message is empty
                        ' there, so only the beep is heard.
                        Exit Sub
                    End If
                    '--------------------------------------------------------------------------
                    '前へ
                    '--------------------------------------------------------------------------
                Case btnMovePrevious.Name
                    ' Steps back one entry, and never below 0.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                    '--------------------------------------------------------------------------
                    '次へ
                    '--------------------------------------------------------------------------
                Case btnMoveNext.Name
                    ' Valid positions run from 0 to `Count` - 1. With 5 entries, pressing Next at
                    ' position 4 only beeps.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If
                    '--------------------------------------------------------------------------
                    '最後
                    '--------------------------------------------------------------------------
                Case btnMoveLast.Name
                    ' Jumps to the last index, unless the position is already there.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                ' A button that matches none of the four names changes nothing and skips the
                ' redraw.
                Case Else
                    Exit Sub

            End Select

            '================================
            ' 履歴の再表示
            '================================
            RefreshRireki(strErrMsg)

        Catch ex As Exception
            ' Catches failures in `RefreshRireki` or in the position logic, and builds the message
            ' from the exception text plus this class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name

        Finally
            ' The title "発注参照" is the same one used by the file-link handler, so both report
            ' errors the same way.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

End Class
