' Loads movement and stock-balance data for a date range, warehouse and item-code range, and
' prints it through an Excel report template or exports the on-screen spread to Excel.
' GetDaityoData copies the screen conditions into m_Joken, fills m_ds and m_dsZan through
' MDL_LZ12_001, and marks where each date and each slip begins and ends. F10 runs PrintCommon,
' which builds the condition text and layout settings before PrintData fills XlsxReport1, and then
' previews or prints. m_frmSyori, the progress form, is shared by these methods, and whichever
' path finishes last closes it. ReadIni and WriteIni keep five option flags in the ini section
' named after the form.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports AdvanceSoftware.VBReport
Imports System.IO.Compression
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

    ' 印刷デザインの列数、行数


#Region "独自構造体"

    ''' <summary>
    ''' A value type holding one warehouse-and-item's codes, names, and paired count/weight totals.
    ''' Because it is a Structure, each copy is independent. Initialize sets every string to empty
    ''' and every number to zero, so a reused variable carries nothing over from a previous item.
    ''' </summary>
    Structure KeiStruct
        Public DataType As String   ' データタイプ(システム項目)　①未確定仮発注データ ②未確定仮検収データ  ③・３仮伝票　　④仮伝票履歴
        Public DataNo As Integer
        Public SoukoCd As String    ' 倉庫コード
        Public SoukoRm As String    ' 倉庫名
        Public HinCd As String      ' 商品コード
        Public HinNm As String      ' 商品名
        Public HinKm As String      ' 商品名
        Public Kikaku As String     ' 規格
        Public HinRm As String      ' 品目名
        Public SirSur As Decimal   ' 仮検収数量(本数)
        Public SirJur As Decimal   ' 仮検収数量(重量)
        Public UriSur As Decimal   ' 仮検収数量(本数)
        Public UriJur As Decimal   ' 仮検収数量(重量)
        Public NyuSur As Decimal   ' 入庫数量(本数)
        Public NyuJur As Decimal   ' 入庫数量(重量)
        Public SyuSur As Decimal   ' 出庫数量(本数)
        Public SyuJur As Decimal   ' 出庫数量(重量)
        Public ZanSur As Decimal   ' 在庫数量(本数)
        Public ZanJur As Decimal   ' 在庫数量(重量)
        Public SirCase As Decimal    '単パン数(仮検収数量)
        Public UriCase As Decimal    '単パン数(仮発注数量)
        Public NyuCase As Decimal    '単パン数(入庫数量)
        Public SyuCase As Decimal    '単パン数(出庫数量)
        Public StartZan As Decimal   '単パン数(月初在庫)
        Public StartZanJur As Decimal   '単パン数(月初在庫重量)
        Public CurrentZan As Decimal   '単パン数(現在庫)
        Public CurrentZanJur As Decimal   '単パン数(現在庫重量)

        ''' <summary>
        ''' Resets all 27 fields, so any field added to the structure must also be added here or it
        ''' will keep a stale value.
        ''' </summary>
        Public Sub Initialize()
            Me.DataType = ""
            Me.DataNo = 0
            Me.SoukoCd = ""
            Me.SoukoRm = ""
            Me.HinCd = ""
            Me.HinNm = ""
            Me.HinKm = ""
            Me.Kikaku = ""
            Me.HinRm = ""
            Me.SirSur = 0D
            Me.SirJur = 0D
            Me.UriSur = 0D
            Me.UriJur = 0D
            Me.NyuSur = 0D
            Me.NyuJur = 0D
            Me.SyuSur = 0D
            Me.SyuJur = 0D
            Me.ZanSur = 0D
            Me.ZanJur = 0D
            Me.SirCase = 0D
            Me.UriCase = 0D
            Me.NyuCase = 0D
            Me.SyuCase = 0D
            Me.StartZan = 0D
            Me.StartZanJur = 0D
            Me.CurrentZan = 0D
            Me.CurrentZanJur = 0D

        End Sub
    End Structure

#End Region

#Region "列挙体"

    ''' <summary>
    ''' The mode passed to SubChangeMode. It is stored in m_mode and decides which panels and
    ''' function keys are usable.
    ''' </summary>
    Private Enum MyMode

        ''' <summary>画面モード　初期処理エラー</summary>
        InitErr = 0

        ''' <summary>画面モード　初期処理実行</summary>
        Init = 1

        ''' <summary>画面モード　スプレッド表示</summary>
        Hyoji = 2

    End Enum

    ''' <summary>
    ''' Spread column indexes. Each member is one higher than the previous, so Ymd is 0, SirSur is
    ''' 10, DataNo is 21 and ListEnd is 22, which equals the number of real columns. Inserting a
    ''' member shifts every index after it.
    ''' </summary>
    Private Enum enmCol
        Ymd = 0                           ' 年月日
        DenNo                             ' 伝票№
        LineNo                            ' 行№
        DenkuRm                           ' 伝区区分略称
        SakiRm                            ' 先方略称
        LotNo                             ' ロットNO
        LotRenban                         ' ロット連番
        SellbyYMD                         ' 有効期限
        Tanka                             ' 単価
        GTankaFl                         ' 月初在庫単価かどうか
        SirSur                            ' 数量
        SirJur
        UriSur
        UriJur
        NyuSur
        NyuJur
        ZanSur
        ZanJur
        JyuNo
        Bikou                            ' 備考
        DataType                          ' データタイプ
        DataNo
        ListEnd                           ' ※ この行は削除しないこと
    End Enum

#End Region

#Region "ファンクションキー押下処理"

    ''' <summary>
    ''' ファンクションキーＦ10押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' Collects the error text from any step, and the Finally block shows it once.
        Dim strErrMsg As String = ""

        Try
            ' The form is disabled for the whole print so it cannot be started twice. The Finally
            ' block re-enables it on every exit path.
            Me.Enabled = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Logs the period and item-code range exactly as typed, before any validation.
            FK01_WriteOpeLog("印刷", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & _
                ", 商品コード: " & Me.txtHinCdFr.Text & " ～ " & Me.txtHinCdTo.Text)


            Dim strLprName As String = ""
            Dim bolCommon As Boolean = False
            Dim strDefPrinter As String = ""

            ' 前回使ったプリンタ名を取得
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strLprName)
            ' プリンタ名存在チェック
            Dim strRtn As String = ""
            ' Checks the printer name saved last time. When the result is empty, the code falls
            ' back to strDefPrinter, which the call fills by reference.
            strRtn = Com02.Com02_CheckWanPrinter(strLprName, strDefPrinter, bolCommon)
            If strRtn = "" Then
                strRtn = strDefPrinter
                ' プレビューをしない場合で、使えるプリンタがない時は印刷を中止
                If Me.chkPreview.Checked = False And strRtn = "" Then
                    ' Printing stops only when there is no printer and no preview; a preview can
                    ' still open without a printer name. Exit Sub inside Try still runs Finally.
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", Me.C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' Temporarily makes the chosen printer the default. Finally always restores
            ' gstrDefaultPrinterNm, whether printing succeeds or fails.
            FK01_SetDefaultPrinter(strRtn)
            ' False selects print output rather than Excel output. On failure, PrintCommon's
            ' message comes back in strErrMsg and is shown in Finally.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Sub
            End If
            Dim frm As FRM_COM01_Preview
            ' The preview is given the sheet name, a file path under the temp folder, and the
            ' printer chosen above.
            frm = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\商品台帳", strRtn)
            ' Takes the document that PrintData built into XlsxReport1 under the same sheet name.
            frm.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If Me.chkPreview.Checked = True Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            ' Frame 0 of StackTrace(0) is this method, so the message names the class and the
            ' method that failed.
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name

        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                ' If PrintCommon failed before closing its progress form, it is still open here.
                ' It is closed after this form is brought to the front.
                If m_frmSyori IsNot Nothing Then
                    ' 前面に表示（呼び出し元が最前面になる）
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ファンクションキーＦ11押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""
        Try
            ' An empty spread is reported instead of exported. Exit Try still runs Finally, which
            ' shows the message.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & _
                ", 商品コード: " & Me.txtHinCdFr.Text & " ～ " & Me.txtHinCdTo.Text)

            ' Setting Length to 0 empties the condition buffer. AppendLine puts each condition on
            ' its own line for Excel, whereas PrintCommon joins them on one line.
            Me.m_prtJoken.Length = 0
            ' The period comes from m_Joken, the conditions of the last search, but the warehouse
            ' and item text comes from the current input boxes.
            Me.m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            Me.m_prtJoken.AppendLine("倉庫: " & Me.txtSoukoCd.Text & " " & Me.lblSoukoNm.Text & " ")
            Me.m_prtJoken.AppendLine("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & _
                 "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)


            ' Writes the spread and condition text to Excel. Any error comes back through
            ' strErrMsg.
            Call Com08.SetExceDirectOut(Me, Me.C_XLS_SHEET_NM, spdMain, Me.m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    ' 前面に表示（呼び出し元が最前面になる）
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region

#Region "プリント処理"

    ''' <summary>
    ''' プレビュー処理およびファイル作成前処理（position_check機能によるセルの特定→非表示処理）
    ''' </summary>
    ''' <param name="PI_ForExcel">エクセルファイル作成に使用するならTrue</param>
    ''' <param name="PO_ErrMsg">複数処理あるなかでのエラーメセージ</param>
    ''' <returns>０正常終了、ー１エラー</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays at -255 unless every step succeeds, so callers test only for a negative result.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Excelテンプレート存在チェック
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Creates the progress form. On success it is closed below; on failure it stays open
            ' for the caller's Finally block to close.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Unlike the Excel export, the conditions are joined with spaces into a single line
            ' for the printed header.
            Me.m_prtJoken.Length = 0
            Me.m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            Me.m_prtJoken.Append("倉庫: " & Me.txtSoukoCd.Text & " " & Me.lblSoukoNm.Text & " ")
            Me.m_prtJoken.Append("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & _
                                "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)


            ' Detail data starts at template row 9, and each record takes two design rows.
            m_Design_StartRow = 9
            m_Design_Rows = 2
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = Me.C_DSN_PAGEROW
            m_Design_Rows = 2
            m_Design_ShtNm = C_XLS_SHEET_NM


            ' PrintData fills the report using the layout settings above. A negative result leaves
            ' intRet at -255.
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            ' 前面に表示（呼び出し元が最前面になる）
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name
        End Try

        Return intRet

    End Function

#End Region

#Region "画面モード変更"

    ''' <summary>
    ''' 画面モード変更処理
    ''' </summary>
    ''' <param name="PI_Mode">フォーム画面モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            ' Each mode sets panel visibility and the F5–F11 states. Only Hyoji enables F10 and
            ' F11 and shows the spread.
            Select Case PI_Mode

                Case MyMode.InitErr

                    ' 条件入力なし

                    Me.pnl1.Visible = False

                    ' Ｆ５～Ｆ１１ 全て使用不可にする
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' 条件入力あり

                    Me.pnl1.Visible = True

                    ' Ｆ５～Ｆ１１ 全て使用不可にする
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else

                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & _
                                "  SubChangeModeプロシージャ"

            End Select

            ' Records the mode for later checks by other code in the form.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the item-code range ordered by plain string comparison. For example, From "B100" with
    ''' To "A200" makes To "B100" and copies its name label. An empty To is also filled, because ""
    ''' sorts before any code.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If

    End Sub

#End Region

#Region "初期処理"

    ''' <summary>
    ''' Reads five flags from the ini section named after the form. NskData is True unless the key
    ''' reads successfully as "0", while the other four are True only when read as "1". And
    ''' evaluates both sides, so the read always happens before strVal is tested.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim strVal As String = ""
        Dim intRet As Integer = -255

        Try
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "NskData", strVal) = 0 And strVal = "0" Then
                '0
                m_Joken.NskData = False
            Else
                '未設定
                m_Joken.NskData = True
            End If
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strVal) = 0 And strVal = "1" Then
                '1
                m_Joken.Jogai_Hassei0 = True
            Else
                '0
                '未設定
                m_Joken.Jogai_Hassei0 = False
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strVal) = 0 And strVal = "1" Then
                '1
                m_Joken.Jogai_StartZan0 = True
            Else
                '0
                '未設定
                m_Joken.Jogai_StartZan0 = False
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strVal) = 0 And strVal = "1" Then
                '1
                m_Joken.Jogai_EndZan0 = True
            Else
                '0
                '未設定
                m_Joken.Jogai_EndZan0 = False
            End If

            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strVal) = 0 And strVal = "1" Then
                '1
                m_Joken.Jogai_All0 = True
            Else
                '0
                '未設定
                m_Joken.Jogai_All0 = False
            End If
            ' Only reached when every read succeeded; otherwise -255 is returned and the message
            ' is shown.
            intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRet
    End Function

#End Region

#Region "終了処理"

    ''' <summary>
    ''' Writes each flag back as "1" or "0", matching the values ReadIni tests for, so a round trip
    ''' keeps every setting.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try
            If m_Joken.NskData = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "0")
            End If

            If m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If


            If m_Joken.Jogai_StartZan0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If

            If m_Joken.Jogai_EndZan0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If

            If m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            intRet = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRet
    End Function

#End Region

    ''' <summary>
    ''' スプレッド表示データ取得
    ''' </summary>
    ''' <returns>INTEGER 0:正常終了 -1:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function GetDaityoData() As Integer

        Dim strErrMsg As String = ""
        Dim intRet As Integer = -255

        Try

            ' The combo's item order must match the HinNarabi enum order, because the index is
            ' cast directly.
            m_Joken.HinJun = CType(Me.cboHinNarabi.SelectedIndex, MDL_LZ12_001.HinNarabi)

            ' Conditions are trimmed and captured into m_Joken before the queries run. Later
            ' output, such as the period in headers, reads them from m_Joken rather than the
            ' screen.
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)

            m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)
            m_Joken.HinCdFr = Trim(Me.txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(Me.txtHinCdTo.Text)

            ' 0 when radUriTnk is checked, otherwise 1.
            If Me.radUriTnk.Checked = True Then
                m_Joken.UriTankaKbn = 0
            Else
                m_Joken.UriTankaKbn = 1
            End If

            ' プログレスバー初期化
            m_frmSyori.SetBarValue(2, 0, 0)

            ' データセットが存在している場合は破棄
            If Me.m_ds IsNot Nothing Then
                ' Disposing the old dataset before creating a new one also means the marker
                ' columns added below never already exist.
                Me.m_ds.Dispose()
                Me.m_ds = Nothing
            End If

            ' データセットオブジェクトのインスタンス生成
            Me.m_ds = New DataSet()

            ' A negative result aborts with the message GetData returned.
            If MDL_LZ12_001.GetData(Me.m_ds, strErrMsg) < 0 Then
                Exit Try
            End If

            ' データセット定義
            Me.m_ds.Tables(0).PrimaryKey = New DataColumn() {Me.m_ds.Tables(0).Columns("DATA_TYPE"), _
                                                             Me.m_ds.Tables(0).Columns("DATA_NO"), _
                                                             Me.m_ds.Tables(0).Columns("LINE_NO")}

            m_frmSyori.CountUp(0)          ' プログレスバーカウントアップ
            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is checked.
            Application.DoEvents()                ' 画面のref
            If m_frmSyori.CancelClicked = True Then
                ' 中止ボタン押下
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' 在庫テーブル
            If Me.m_dsZan IsNot Nothing Then
                Me.m_dsZan.Dispose()
                Me.m_dsZan = Nothing
            End If
            ' Balance data is loaded into its own dataset, with the same dispose-and-recreate and
            ' cancel pattern as m_ds.
            Me.m_dsZan = New DataSet()


            If MDL_LZ12_001.GetZandaka(Me.m_dsZan, strErrMsg) < 0 Then
                Exit Try
            End If


            m_frmSyori.CountUp(0)          ' プログレスバーカウントアップ
            Application.DoEvents()                ' 画面のref
            If m_frmSyori.CancelClicked = True Then
                ' 中止ボタン押下
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            With Me.m_ds.Tables(0)
                ' The marker columns are added only when rows exist, so an empty result has no
                ' YMD_FIRST_LINE, YMD_LAST_LINE or DEN_FIRST_LINE columns.
                If .Rows.Count > 0 Then
                    .Columns.Add(New DataColumn("YMD_FIRST_LINE", Type.GetType("System.String")))
                    .Rows(0).Item("YMD_FIRST_LINE") = "1"
                    .Columns.Add(New DataColumn("YMD_LAST_LINE", Type.GetType("System.String")))
                    .Rows(.Rows.Count - 1).Item("YMD_LAST_LINE") = "1"

                    .Columns.Add(New DataColumn("DEN_FIRST_LINE", Type.GetType("System.String")))
                    .Rows(0).Item("DEN_FIRST_LINE") = "1"
                    ' Compares each row with the previous one. For one item with dates 01, 01, 02,
                    ' YMD_FIRST_LINE becomes "1", "", "1" and YMD_LAST_LINE becomes "", "1", "1".
                    ' The last row keeps the "1" set above, because the loop only writes to row
                    ' ii-1.
                    For ii As Integer = 1 To .Rows.Count - 1
                        If CType(.Rows(ii - 1).Item("SOUKO_CD"), String) = CType(.Rows(ii).Item("SOUKO_CD"), String) And _
                                CType(.Rows(ii - 1).Item("HIN_CD"), String) = CType(.Rows(ii).Item("HIN_CD"), String) And _
                                CType(.Rows(ii - 1).Item("YMD"), String) = CType(.Rows(ii).Item("YMD"), String) Then
                            .Rows(ii).Item("YMD_FIRST_LINE") = ""
                            .Rows(ii - 1).Item("YMD_LAST_LINE") = ""
                        Else
                            .Rows(ii).Item("YMD_FIRST_LINE") = "1"
                            .Rows(ii - 1).Item("YMD_LAST_LINE") = "1"
                        End If
                        ' A slip starts a new group when warehouse, item, DATA_TYPE or DATA_NO
                        ' changes from the previous row. Only the first line of each slip gets
                        ' "1".
                        If CType(.Rows(ii - 1).Item("SOUKO_CD"), String) = CType(.Rows(ii).Item("SOUKO_CD"), String) And _
                       CType(.Rows(ii - 1).Item("HIN_CD"), String) = CType(.Rows(ii).Item("HIN_CD"), String) And _
                       CType(.Rows(ii - 1).Item("DATA_TYPE"), String) = CType(.Rows(ii).Item("DATA_TYPE"), String) And _
                               CType(.Rows(ii - 1).Item("DATA_NO"), String) = CType(.Rows(ii).Item("DATA_NO"), String) Then
                            .Rows(ii).Item("DEN_FIRST_LINE") = ""
                        Else
                            .Rows(ii).Item("DEN_FIRST_LINE") = "1"
                        End If
                    Next
                End If
            End With


            ' Reached only after both loads and the marking finish without cancellation.
            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                st.GetFrame(0).GetMethod().Name
        Finally
            ' Load errors, exceptions and cancellation are all shown here, and the return value
            ' stays at -255.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRet
    End Function

End Class
