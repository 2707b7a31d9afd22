' Loads the base slips picked on the form, plus every related slip kind the user ticked, into a
' fresh DataSet, merges the related rows into one RELAY table, and lays the result out on the
' first sheet of spdMain. GetDenData must run before ShowData_Meisai: it fills m_Joken and
' replaces m_ds, and the display code reads m_ds back, expecting a TAISYO table in it.
' ShowData_Meisai appends one spread row per base record. ShowData_MeisaiJyu fills the base
' columns, ShowData_MeisaiRelay fills each ticked block, and rows that found nothing are dropped.
' Both outer functions report progress and cancellation through MDL_LU54_Main.m_frmSyori. Every
' function shows its own error message and returns -255 on failure.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win
Imports GrapeCity.Win.Editors
Imports VBReport.Viewer
Imports VBReport.Document
Imports VBReport.CellReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_LU54_001
    Inherits MiteRio.FRM_COM01_001

    '定数定義

#Region "ＤＢ処理"
    '************************************************************************************************
    '* 処理概要       :基準伝票データの条件の出力() 
    '*
    '* 戻り値         :0=正常,-1=異常
    '*
    '************************************************************************************************
    Private Function GetDenData() As Integer

        Dim w_ErrMsg As String = ""
        Dim w_iRtn As Integer              ' 0=正常 1=該当データ無 -1=エラー

        ' -255 stays the result for every early exit: a failed table build, a failed fetch, a
        ' cancel or an exception. Only the full path reaches 0, so the caller learns only that it
        ' failed, not why.
        GetDenData = -255

        Try
            ' Select Case True takes the first checked radio button. If none is checked, m_Joken
            ' keeps the Tyohyo and slip-number range from the previous run.
            Select Case True
                Case radJyu.Checked
                    m_Joken.Tyohyo = MDL_LU54_001.TaisyoSyu.Jyu
                    ' For order and purchase-order bases the slip numbers are right-aligned to
                    ' width 9 by the composite format alignment, e.g. "123" becomes six spaces
                    ' then "123". Longer input is not cut. The sales and purchase branches trim
                    ' the text instead.
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)       '対象種がこれらの場合のみ
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)       '対象種がこれらの場合のみ
                Case radUri.Checked
                    m_Joken.Tyohyo = MDL_LU54_001.TaisyoSyu.Uri
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim()   '対象種がこれらの場合のみ
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim()   '対象種がこれらの場合のみ
                Case radHtu.Checked
                    m_Joken.Tyohyo = MDL_LU54_001.TaisyoSyu.Htu
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)       '対象種がこれらの場合のみ
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)       '対象種がこれらの場合のみ
                Case radSir.Checked
                    m_Joken.Tyohyo = MDL_LU54_001.TaisyoSyu.Sir
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim()   '対象種がこれらの場合のみ
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim()   '対象種がこれらの場合のみ
            End Select

            ' Dates are trimmed, but the customer, supplier and item codes are passed exactly as
            ' typed.
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim()
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim()
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.SirskCd = txtSirskCd.Text
            m_Joken.HinCd = txtHinCd.Text
            ' SelectedItem.Tag is read late-bound under Option Strict Off. With no item selected
            ' this throws and lands in the Catch below.
            m_Joken.DenJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            'ＤｓのＤｔを追加する
            If m_ds IsNot Nothing Then
                ' The previous DataSet is disposed and replaced, so every run starts with no
                ' tables before FncMakeKijunDenTbl builds them again.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            '基準伝票ＤＴの設定
            w_iRtn = MDL_LU54_001.FncMakeKijunDenTbl(m_ds, w_ErrMsg)
            ' Any non-zero result aborts, including the no-data code. Whatever text ends up in
            ' w_ErrMsg is shown by the Finally block.
            If 0 <> w_iRtn Then

                Exit Function
            End If

            'カウントアップ
            MDL_LU54_Main.m_frmSyori.CountUp(1)
            ' DoEvents lets the progress form repaint and take a click on its cancel button before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()

            '処理中止？
            If MDL_LU54_Main.m_frmSyori.CancelClicked Then
                ' Setting the text makes the Finally block show the cancel notice. The function
                ' still returns -255.
                w_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            Dim wGetDataRtn As Integer = 0

            ' Only kinds other than the base kind are fetched. An order base can pull sales,
            ' purchase orders, purchases and production orders; the other bases pull only the
            ' kinds listed in their branch. Each fetch receives m_ds, and the merge below looks in
            ' it for tables named JYU, URI, HTU, SIR and PRD.
            Select Case m_Joken.Tyohyo
                Case MDL_LU54_001.TaisyoSyu.Jyu

                    '売上伝票を得る
                    If chkUri.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Uri(m_ds, w_ErrMsg)
                        ' Only a negative result aborts. Zero or a positive result moves on to the
                        ' next ticked kind.
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '発注伝票を得る
                    If chkHtu.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Htu(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '仕入伝票を得る
                    If chkSir.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Sir(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '生産指図伝票を得る
                    If chkPrd.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Prd(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If


                Case MDL_LU54_001.TaisyoSyu.Uri

                    '受注伝票を得る
                    If chkJyu.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Jyu(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '仕入伝票を得る
                    If chkSir.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Sir(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If


                Case MDL_LU54_001.TaisyoSyu.Htu

                    '受注伝票を得る
                    If chkJyu.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Jyu(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '仕入伝票を得る
                    If chkSir.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Sir(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                Case MDL_LU54_001.TaisyoSyu.Sir

                    '受注伝票を得る
                    If chkJyu.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Jyu(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

                    '売上伝票を得る
                    If chkUri.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Uri(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If


                    '発注伝票を得る
                    If chkHtu.Checked Then
                        wGetDataRtn = MDL_LU54_001.GetData_Htu(m_ds, w_ErrMsg)
                        If wGetDataRtn < 0 Then
                            Exit Function
                        End If
                    End If

            End Select

            'カウントアップ
            MDL_LU54_Main.m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()

            '処理中止？
            If MDL_LU54_Main.m_frmSyori.CancelClicked Then
                w_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' RELAY collects the rows of every fetched kind into one table. Its fixed column set
            ' is the only data carried over from the per-kind tables.
            Dim w_dtRelay As DataTable = New DataTable()

            w_dtRelay.TableName = "RELAY"
            w_dtRelay.Columns.Add("Kijun_DATA_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("Kijun_DEN_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("Kijun_MEI_SEQ", GetType(Decimal))
            w_dtRelay.Columns.Add("Kijun_LINE_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("DEN_BNR_CD", GetType(String))
            w_dtRelay.Columns.Add("Relay_DATA_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("Relay_DEN_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("Relay_LINE_NO", GetType(Decimal))
            w_dtRelay.Columns.Add("Relay_DEN_YMD", GetType(String))
            w_dtRelay.Columns.Add("Relay_TOKSIR_RM", GetType(String))
            w_dtRelay.Columns.Add("Relay_HIN_NM1", GetType(String))
            w_dtRelay.Columns.Add("Relay_TANKA", GetType(Decimal))
            w_dtRelay.Columns.Add("Relay_KIN", GetType(Decimal))
            w_dtRelay.Columns.Add("Relay_LOT_NO", GetType(String))
            w_dtRelay.Columns.Add("Relay_SUR", GetType(Decimal))

            ' ImportRow fills RELAY's columns by matching column names. A field the source table
            ' lacks stays null, and extra source columns are dropped. A kind that was not fetched
            ' has no table and is skipped.
            If Not m_ds.Tables("JYU") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("JYU").Rows.Count - 1
                    w_dtRelay.ImportRow(m_ds.Tables("JYU").Rows(i))
                Next
            End If

            If Not m_ds.Tables("URI") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("URI").Rows.Count - 1
                    w_dtRelay.ImportRow(m_ds.Tables("URI").Rows(i))
                Next
            End If

            If Not m_ds.Tables("HTU") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("HTU").Rows.Count - 1
                    w_dtRelay.ImportRow(m_ds.Tables("HTU").Rows(i))
                Next
            End If

            If Not m_ds.Tables("SIR") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("SIR").Rows.Count - 1
                    w_dtRelay.ImportRow(m_ds.Tables("SIR").Rows(i))
                Next
            End If

            If Not m_ds.Tables("PRD") Is Nothing Then
                For i As Integer = 0 To m_ds.Tables("PRD").Rows.Count - 1
                    w_dtRelay.ImportRow(m_ds.Tables("PRD").Rows(i))
                Next
            End If

            ' RELAY is added next to the per-kind tables, which stay in m_ds.
            m_ds.Tables.Add(w_dtRelay)

            'カウントアップ
            MDL_LU54_Main.m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()

            '処理中止？
            If MDL_LU54_Main.m_frmSyori.CancelClicked Then
                w_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            GetDenData = 0      '処理終了
            Exit Function

        Catch ex As Exception

            ' The StackTrace is built inside the Catch, so frame 0 is this function, not the place
            ' the exception came from. The message therefore names this class and method.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' Finally also runs on every Exit Function. A build or fetch message, a cancel notice
            ' or an exception text is shown here once.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '************************************************************************************************
    '* 処理概要       :スプレッドにデータ表示
    '* 引数           :なし
    '* 戻り値         :0=正常,-1=異常
    '************************************************************************************************
    Private Function ShowData_Meisai() As Integer
        Dim w_ErrMsg As String = ""
        Dim w_dt As DataTable
        Dim w_ixRow As Integer
        Dim w_ixLineNo As Integer
        Dim wLineNo As Integer = 0


        Dim wDenYmd As String

        Dim wGetDataRtn As Integer

        Dim wDenYmdd_Jyu As Integer
        Dim wDenYmdd_Uri As Integer
        Dim wDenYmdd_Sir As Integer

        ShowData_Meisai = -255      '異常終了

        Try

            'スプレッドの初期化
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            ' Clearing the rows rebuilds the sheet on every call. Header texts and column
            ' visibility persist between calls and are set again below.
            spdMain.ActiveSheet.Rows.Clear()

            With Me.spdMain.ActiveSheet

                ' The base block depends on the base kind. Order and purchase-order bases show
                ' columns 5 and 9 and hide lot column 8; sales and purchase bases do the reverse.
                ' Column 6 is titled customer or supplier short name.
                Select Case m_Joken.Tyohyo
                    Case MDL_LU54_001.TaisyoSyu.Jyu
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"
                        .ColumnHeader.Cells(0, 9).Text = "受注残数"

                        .Columns(5).Visible = True
                        .Columns(9).Visible = True
                        .Columns(8).Visible = False

                    Case MDL_LU54_001.TaisyoSyu.Uri
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"

                        .Columns(5).Visible = False
                        .Columns(9).Visible = False
                        .Columns(8).Visible = True

                    Case MDL_LU54_001.TaisyoSyu.Htu
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"
                        .ColumnHeader.Cells(0, 9).Text = "発注残数"

                        .Columns(5).Visible = True
                        .Columns(9).Visible = True
                        .Columns(8).Visible = False

                    Case MDL_LU54_001.TaisyoSyu.Sir
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"

                        .Columns(5).Visible = False
                        .Columns(9).Visible = False
                        .Columns(8).Visible = True

                End Select

                ' All related blocks are hidden first, then each ticked kind reopens its own
                ' columns. The blocks are 12–20, 22–30, 32–39, 41–49 and 51–59; columns 11, 21,
                ' 31, 40 and 50 are never reopened here. In each block the line number, name, item
                ' name, lot, quantity and price/amount columns follow their display options. The
                ' purchase-order block has no lot column.
                For wclno As Integer = 11 To 59
                    .Columns(wclno).Visible = False
                Next

                If chkJyu.Checked Then
                    For wclno As Integer = 12 To 14
                        .Columns(wclno).Visible = True
                    Next
                    ' The loop above opens 12 to 14, then 13 is overridden by the line-number
                    ' option, so only 12 and 14 are shown unconditionally. The other blocks follow
                    ' the same pattern.
                    .Columns(13).Visible = chkHyoji_LineNo.Checked
                    .Columns(17).Visible = chkHyoji_LotNo.Checked
                    .Columns(18).Visible = chkHyoji_Sur.Checked
                    .Columns(16).Visible = chkHyoji_HinNm.Checked
                    .Columns(15).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(19).Visible = chkHyoji_TankaKin.Checked
                    .Columns(20).Visible = chkHyoji_TankaKin.Checked
                End If

                If chkUri.Checked Then
                    For wclno As Integer = 22 To 24
                        .Columns(wclno).Visible = True
                    Next
                    .Columns(23).Visible = chkHyoji_LineNo.Checked
                    .Columns(27).Visible = chkHyoji_LotNo.Checked
                    .Columns(28).Visible = chkHyoji_Sur.Checked
                    .Columns(26).Visible = chkHyoji_HinNm.Checked
                    .Columns(25).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(29).Visible = chkHyoji_TankaKin.Checked
                    .Columns(30).Visible = chkHyoji_TankaKin.Checked

                End If
                If chkHtu.Checked Then
                    For wclno As Integer = 32 To 34
                        .Columns(wclno).Visible = True
                    Next
                    .Columns(33).Visible = chkHyoji_LineNo.Checked
                    .Columns(37).Visible = chkHyoji_Sur.Checked
                    .Columns(36).Visible = chkHyoji_HinNm.Checked
                    .Columns(35).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(38).Visible = chkHyoji_TankaKin.Checked
                    .Columns(39).Visible = chkHyoji_TankaKin.Checked
                End If
                If chkSir.Checked Then
                    For wclno As Integer = 41 To 43
                        .Columns(wclno).Visible = True
                    Next
                    .Columns(42).Visible = chkHyoji_LineNo.Checked
                    .Columns(46).Visible = chkHyoji_LotNo.Checked
                    .Columns(47).Visible = chkHyoji_Sur.Checked
                    .Columns(45).Visible = chkHyoji_HinNm.Checked
                    .Columns(44).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(48).Visible = chkHyoji_TankaKin.Checked
                    .Columns(49).Visible = chkHyoji_TankaKin.Checked
                End If
                If chkPrd.Checked Then
                    For wclno As Integer = 51 To 53
                        .Columns(wclno).Visible = True
                    Next
                    .Columns(52).Visible = chkHyoji_LineNo.Checked
                    .Columns(56).Visible = chkHyoji_LotNo.Checked
                    .Columns(57).Visible = chkHyoji_Sur.Checked
                    .Columns(55).Visible = chkHyoji_HinNm.Checked
                    .Columns(54).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(58).Visible = chkHyoji_TankaKin.Checked
                    .Columns(59).Visible = chkHyoji_TankaKin.Checked
                End If


                'テンポラリからデータセット
                w_dt = m_ds.Tables("TAISYO")

                'バー表示のカウント
                MDL_LU54_Main.m_frmSyori.SetBarValue(w_dt.Rows.Count, 0, 0)

                ' The base list is the TAISYO table read from m_ds. If that table is missing,
                ' reading Rows throws and the Catch reports it.
                For iRowCno As Integer = 0 To w_dt.Rows.Count - 1
                    wDenYmd = ""

                    w_ixLineNo = 0

                    ' DATA_NO and LINE_NO are the keys passed to every fill call below. CInt
                    ' throws on DBNull or on a value outside the Integer range.
                    w_ixRow = CInt(w_dt.Rows(iRowCno).Item("DATA_NO"))
                    w_ixLineNo = CInt(w_dt.Rows(iRowCno).Item("LINE_NO"))

                    ' The new row's index is kept in wLineNo. ShowData_MeisaiJyu writes its first
                    ' match there and appends further rows below it when one key matches several
                    ' records.
                    .AddRows(.RowCount, 1)

                    wLineNo = .RowCount - 1

                    ' Base styles are set on the new row before any values are written. The fill
                    ' calls restyle the rows they add themselves.
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(.RowCount - 1, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT      '伝票番号、行№
                    .Cells(.RowCount - 1, 12, .RowCount - 1, 13).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(.RowCount - 1, 22, .RowCount - 1, 23).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(.RowCount - 1, 32, .RowCount - 1, 33).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(.RowCount - 1, 41, .RowCount - 1, 42).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(.RowCount - 1, 51, .RowCount - 1, 52).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区

                    ' ShowData_MeisaiJyu fills base columns 0 to 10 from TAISYO for any base kind.
                    ' It returns the number of matched records.
                    wGetDataRtn = ShowData_MeisaiJyu(w_ixRow, w_ixLineNo, wLineNo, wDenYmd)
                    If wGetDataRtn < 0 Then
                        Exit Function
                    End If

                    If chkJyu.Checked Then
                        ' Each ticked kind is drawn by ShowData_MeisaiRelay with its own kind
                        ' code, and a negative result ends the whole fill. The order, sales and
                        ' purchase results are also kept for the test below.
                        wDenYmdd_Jyu = ShowData_MeisaiRelay(w_ixRow, w_ixLineNo, wLineNo, "4")
                        If wDenYmdd_Jyu < 0 Then
                            Exit Function
                        End If
                    End If

                    If chkUri.Checked Then
                        wDenYmdd_Uri = ShowData_MeisaiRelay(w_ixRow, w_ixLineNo, wLineNo, "5")
                        If wDenYmdd_Uri < 0 Then
                            Exit Function
                        End If
                    End If
                    If chkHtu.Checked Then
                        If ShowData_MeisaiRelay(w_ixRow, w_ixLineNo, wLineNo, "0") < 0 Then
                            Exit Function
                        End If
                    End If
                    If chkSir.Checked Then
                        wDenYmdd_Sir = ShowData_MeisaiRelay(w_ixRow, w_ixLineNo, wLineNo, "1")
                        If wDenYmdd_Sir < 0 Then
                            Exit Function
                        End If
                    End If
                    If chkPrd.Checked Then
                        If ShowData_MeisaiRelay(w_ixRow, w_ixLineNo, wLineNo, "A") < 0 Then
                            Exit Function
                        End If
                    End If

                    ' The last row is removed when the base lookup and the kept relay results are
                    ' all 0. A kind that is not ticked keeps its initial 0. Otherwise borders
                    ' cover the whole block, e.g. wLineNo 10 with RowCount 13 gives three rows
                    ' starting at row 10.
                    If wGetDataRtn = 0 And wDenYmdd_Jyu = 0 And wDenYmdd_Uri = 0 And wDenYmdd_Sir = 0 And wDenYmdd_Sir = 0 And wDenYmdd_Sir = 0 And wDenYmdd_Sir = 0 And wDenYmdd_Sir = 0 Then
                        .RemoveRows(.RowCount - 1, 1)
                    Else
                        '罫線の設定
                        If SpdWriteKeisen(wLineNo, .RowCount - wLineNo) < 0 Then
                            Exit Function
                        End If

                    End If

                    ' Each base record advances the progress form by 2, followed by the same
                    ' cancel check as in GetDenData. A cancel leaves the rows drawn so far on the
                    ' sheet and skips the mode change.
                    MDL_LU54_Main.m_frmSyori.CountUp(2)

                    System.Windows.Forms.Application.DoEvents()
                    '処理中止？
                    If MDL_LU54_Main.m_frmSyori.CancelClicked Then
                        w_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' After the loop, one more border call covers the sheet's last row.
                If SpdWriteKeisen(.RowCount - 1, 1) < 0 Then
                    Exit Function
                End If

            End With

            ' The form switches to display mode only after a complete fill that was not cancelled.
            Call SubChangeMode(MyMode.Hyoji)
            ShowData_Meisai = 0     '処理終了
            Exit Function

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' Any helper failure has already shown its own message. In that case w_ErrMsg is empty
            ' here and the function only returns -255.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Fills base columns 0 to 10 for one key pair from TAISYO, starting at PI_firstSpdRow. That
    ''' row must be the sheet's last row, because extra matches are appended at RowCount. Returns
    ''' the match count, 0 when nothing matches (no cell written), or -255 after showing an error.
    ''' PO_DenYmd gets the DEN_YMD of the last match, or stays empty. Example: start row 5 with
    ''' three matches fills rows 5, 6 and 7 and returns 3.
    ''' </summary>
    Private Function ShowData_MeisaiJyu(ByVal PI_JDataNo As Integer, ByVal PI_LineNo As Integer, ByVal PI_firstSpdRow As Integer, ByRef PO_DenYmd As String) As Integer
        Dim w_ErrMsg As String = ""
        Dim w_dr() As DataRow
        Dim w_ixRow As Integer = 0

        ShowData_MeisaiJyu = -255      '異常終了
        Try

            PO_DenYmd = ""

            With spdMain.ActiveSheet

                ' One key pair can match several TAISYO rows. Each match becomes its own spread
                ' row.
                w_dr = m_ds.Tables("TAISYO").Select("DATA_NO = '" & PI_JDataNo & "'" & " AND " & "LINE_NO = '" & PI_LineNo & "'")

                If w_dr.Length = 0 Then
                    ShowData_MeisaiJyu = 0
                    Exit Function
                End If

                For i As Integer = 0 To w_dr.Length - 1
                    If i <> 0 Then
                        .AddRows(.RowCount, 1)
                    End If

                    w_ixRow = PI_firstSpdRow
                    ' Styles go from the first row down to the current last row on every pass.
                    ' Rows appended in earlier passes are restyled, so the whole block ends up
                    ' styled alike.
                    .Cells(w_ixRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(w_ixRow, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT      '伝区
                    .Cells(w_ixRow, 12, .RowCount - 1, 13).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(w_ixRow, 22, .RowCount - 1, 23).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(w_ixRow, 32, .RowCount - 1, 33).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(w_ixRow, 41, .RowCount - 1, 42).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区
                    .Cells(w_ixRow, 51, .RowCount - 1, 52).StyleName = C_STYLENAME_TEXT_RIGHT      '行№、伝区


                    'スタイルの設定
                    '数量
                    .Cells(w_ixRow, 9, .RowCount - 1, 10).StyleName = C_STYLENAME_SUR
                    ' Quantity, unit-price and amount styles are set on base columns 9 and 10 and
                    ' on the matching columns of every related block, whether or not that block is
                    ' visible.
                    .Cells(w_ixRow, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_SUR
                    .Cells(w_ixRow, 28, .RowCount - 1, 28).StyleName = C_STYLENAME_SUR
                    .Cells(w_ixRow, 37, .RowCount - 1, 37).StyleName = C_STYLENAME_SUR
                    .Cells(w_ixRow, 47, .RowCount - 1, 47).StyleName = C_STYLENAME_SUR
                    .Cells(w_ixRow, 57, .RowCount - 1, 57).StyleName = C_STYLENAME_SUR

                    '単価
                    .Cells(w_ixRow, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_TANKA
                    .Cells(w_ixRow, 29, .RowCount - 1, 29).StyleName = C_STYLENAME_TANKA
                    .Cells(w_ixRow, 38, .RowCount - 1, 38).StyleName = C_STYLENAME_TANKA
                    .Cells(w_ixRow, 48, .RowCount - 1, 48).StyleName = C_STYLENAME_TANKA
                    .Cells(w_ixRow, 58, .RowCount - 1, 58).StyleName = C_STYLENAME_TANKA

                    '金額
                    .Cells(w_ixRow, 20, .RowCount - 1, 20).StyleName = C_STYLENAME_KIN
                    .Cells(w_ixRow, 30, .RowCount - 1, 30).StyleName = C_STYLENAME_KIN
                    .Cells(w_ixRow, 39, .RowCount - 1, 39).StyleName = C_STYLENAME_KIN
                    .Cells(w_ixRow, 49, .RowCount - 1, 49).StyleName = C_STYLENAME_KIN
                    .Cells(w_ixRow, 59, .RowCount - 1, 59).StyleName = C_STYLENAME_KIN

                    'データのセット
                    w_ixRow = PI_firstSpdRow + i
                    ' Match i is written to PI_firstSpdRow + i, the row appended for it. Column 1
                    ' is not touched. CStr on a DBNull field throws and ends the whole call
                    ' through the Catch.
                    .Cells(w_ixRow, 0).Value = CStr(w_dr(i).Item("DATA_NO"))
                    .Cells(w_ixRow, 2).Text = CStr(w_dr(i).Item("DEN_NO")).Trim()
                    .Cells(w_ixRow, 3).Text = CStr(w_dr(i).Item("LINE_NO")).Trim()
                    .Cells(w_ixRow, 4).Text = Com06.Com06_DayFmt(CStr(w_dr(i).Item("DEN_YMD")))
                    .Cells(w_ixRow, 5).Text = Com06.Com06_DayFmt(CStr(w_dr(i).Item("NOUKI_YMD")))
                    .Cells(w_ixRow, 6).Text = CStr(w_dr(i).Item("TOKSIR_RM"))
                    .Cells(w_ixRow, 7).Text = CStr(w_dr(i).Item("HIN_NM1"))
                    ' A blank lot number leaves column 8 empty.
                    If CStr(w_dr(i).Item("LOT_NO")).Trim <> "" Then
                        .Cells(w_ixRow, 8).Text = CStr(w_dr(i).Item("LOT_NO"))
                    End If
                    .Cells(w_ixRow, 9).Value = CDec(w_dr(i).Item("ZAN_SUR"))
                    .Cells(w_ixRow, 10).Value = CDec(w_dr(i).Item("SUR"))

                    ' This is overwritten on each pass, so the caller receives the date of the
                    ' last match.
                    PO_DenYmd = CStr(w_dr(i).Item("DEN_YMD"))

                Next

            End With

            ' The count lets the caller tell a key with no base record (0) from one that was
            ' filled.
            ShowData_MeisaiJyu = w_dr.Length
            Exit Function

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name

        Finally
            ' As in the other functions, the message is shown here. The caller just exits on -255
            ' without a message of its own.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

End Class
