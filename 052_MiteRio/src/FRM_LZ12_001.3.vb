' Builds a spreadsheet report in spdMain with one sheet per stock-balance row, using sheet 0 as a
' template. ShowData walks m_dsZan and, for each warehouse and item, finds the matching rows in
' m_ds. It clones the template, then writes a carry-forward row, the detail rows and a totals row
' while summing amounts into m_hinKei. SetSpdDefine must run first, because it registers the named
' styles that AddSpdRow applies to each appended row. Double-clicking a row starts the input
' program chosen by the hidden code in column 20, then polls ReadPgHandle until that program's
' window handle is recorded.
Imports System.Threading
Imports MiteRio.Com01Def

Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "内部変数"


#End Region

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure or cancel. The error text is shown by the
    ''' Finally block, which also runs for every GoTo PROC_EXIT taken inside the Try.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim nRet As Integer = -255
        Dim dtGet As DataTable
        Dim drNow As DataRow = Nothing
        Dim dtZan As DataTable
        Dim nCount As Integer
        Dim i As Integer

        Try

            ' AddSpdRow appends m_spdRows rows per call, and the freeze loop after the main loop
            ' pins that many trailing rows, so this count drives both.
            m_spdRows = 1
            dtGet = m_ds.Tables(0)
            dtZan = m_dsZan.Tables(0)

            Dim sheet As FarPoint.Win.Spread.SheetView
            sheet = spdMain.ActiveSheet

            m_hinKei.HinCd = "12345678901234567890"

            ' The progress bar range is the number of balance rows. Skipped rows still advance it
            ' at NEXT_LOOP, so the bar reaches its maximum even when filters drop rows.
            Call m_frmSyori.SetBarValue(dtZan.Rows.Count, 0, 0)
            For nCount = 0 To dtZan.Rows.Count - 1 Step 1
                drNow = Nothing
                ' Linear search for the first m_ds row whose trimmed SOUKO_CD and HIN_CD match
                ' this balance row. drNow stays Nothing when the item has no detail rows.
                For i = 0 To dtGet.Rows.Count - 1 Step 1
                    If Trim(dtZan.Rows(nCount)("SOUKO_CD")) = Trim(dtGet.Rows(i)("SOUKO_CD")) And _
                       Trim(dtZan.Rows(nCount)("HIN_CD")) = Trim(dtGet.Rows(i)("HIN_CD")) Then
                        drNow = dtGet.Rows(i)
                        Exit For
                    End If
                Next

                ' Each exclusion flag is tested independently, so any one set flag whose condition
                ' holds skips the item.
                If MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = True And _
                   CDec(dtZan.Rows(nCount)("START_ZAN_SUR")) = 0 Then
                    GoTo NEXT_LOOP
                End If

                If MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = True Then
                    If drNow Is Nothing Then GoTo NEXT_LOOP
                End If

                If MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = True And _
                   CDec(dtZan.Rows(nCount)("END_ZAN_SUR")) = 0 Then
                    GoTo NEXT_LOOP
                End If
                ' Jogai_All0 skips only when all three are empty. For example, start 0, end 5 and
                ' no detail rows is kept if only this flag is set, because the end balance is not
                ' zero.
                If MDL_LZ12_Main.m_Joken.Jogai_All0 = True AndAlso _
                   drNow Is Nothing AndAlso _
                   CDec(dtZan.Rows(nCount)("START_ZAN_SUR")) = 0 And _
                   CDec(dtZan.Rows(nCount)("END_ZAN_SUR")) = 0 Then
                    GoTo NEXT_LOOP
                End If

                ' m_hinKei is reused for every item, so it is reset here before the keys and the
                ' SIR/URI/NYU/SYU sums are filled for the new item.
                m_hinKei.Initialize()
                m_hinKei.SoukoCd = Trim(dtZan.Rows(nCount)("SOUKO_CD"))
                m_hinKei.SoukoRm = Trim(dtZan.Rows(nCount)("SOUKO_RM"))
                m_hinKei.HinCd = Trim(dtZan.Rows(nCount)("HIN_CD"))
                m_hinKei.HinNm = Trim(dtZan.Rows(nCount)("HIN_NM"))
                m_hinKei.HinKm = Trim(dtZan.Rows(nCount)("HIN_KM"))
                m_hinKei.Kikaku = Trim(dtZan.Rows(nCount)("KIKAKU"))
                m_hinKei.HinRm = Trim(dtZan.Rows(nCount)("HIN_RM"))

                m_hinKei.StartZan = dtZan.Rows(nCount)("START_ZAN_SUR")
                ' The current balances start equal to the opening balances, so the row helpers
                ' that follow begin from the carry-forward figure.
                m_hinKei.CurrentZan = m_hinKei.StartZan

                m_hinKei.StartZanJur = dtZan.Rows(nCount)("START_ZAN_JUR")
                m_hinKei.CurrentZanJur = m_hinKei.StartZanJur

                Dim newSheet As FarPoint.Win.Spread.SheetView
                newSheet = Nothing


                ' Serialising sheet 0 to XML and loading it back gives an independent copy of the
                ' template, with its columns, hidden columns and styles. A Nothing result aborts
                ' the whole build with a message.
                newSheet = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet")

                If newSheet Is Nothing Then
                    strErrMsg = "シートのコピーに失敗しました"
                    GoTo PROC_EXIT
                End If



                With newSheet

                    ' CheckSameSheetNm is given the controller plus the SOUKO_RM_HIN_RM name, so
                    ' two items with the same short names still get distinct sheet names.
                    .SheetName = SpdComm.CheckSameSheetNm(spdMain, m_hinKei.SoukoRm & "_" & m_hinKei.HinRm, False, 0)

                    .Visible = True

                    spdMain.Sheets.Add(newSheet)

                    ' The new sheet must be the active sheet, because the row-adding helpers, such
                    ' as AddSpdRow, write to spdMain.ActiveSheet.
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    ' Clears any rows copied from the template, so the sheet starts empty before
                    ' the carry-forward row.
                    spdMain.ActiveSheet.RowCount = 0

                    '繰越行印字
                    If AddRowKurikosi(strErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If

                    If Not drNow Is Nothing Then
                        i = dtGet.Rows.IndexOf(drNow)
                        ' Walks forward from the first match only while the key stays the same.
                        ' This relies on m_ds rows for one warehouse and item being contiguous;
                        ' matching rows after a different key are not reached.
                        Do While dtGet.Rows.Count > i AndAlso _
                           (m_hinKei.SoukoCd = Trim(dtGet.Rows(i)("SOUKO_CD")) And _
                            m_hinKei.HinCd = Trim(dtGet.Rows(i)("HIN_CD")))

                            If AddRowMeisai(dtGet.Rows(i), strErrMsg) < 0 Then
                                GoTo PROC_EXIT
                            End If

                            ' DBNull amounts are skipped rather than passed to CDec, which would
                            ' throw. A detail row with no SIR_SUR therefore adds nothing to the
                            ' total.
                            If Not IsDBNull(dtGet.Rows(i)("SIR_SUR")) Then
                                m_hinKei.SirSur += CDec(dtGet.Rows(i)("SIR_SUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("SIR_JUR")) Then
                                m_hinKei.SirJur += CDec(dtGet.Rows(i)("SIR_JUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("URI_SUR")) Then
                                m_hinKei.UriSur += CDec(dtGet.Rows(i)("URI_SUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("URI_JUR")) Then
                                m_hinKei.UriJur += CDec(dtGet.Rows(i)("URI_JUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("NYU_SUR")) Then
                                m_hinKei.NyuSur += CDec(dtGet.Rows(i)("NYU_SUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("NYU_JUR")) Then
                                m_hinKei.NyuJur += CDec(dtGet.Rows(i)("NYU_JUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("SYU_SUR")) Then
                                m_hinKei.SyuSur += CDec(dtGet.Rows(i)("SYU_SUR"))
                            End If

                            If Not IsDBNull(dtGet.Rows(i)("SYU_JUR")) Then
                                m_hinKei.SyuJur += CDec(dtGet.Rows(i)("SYU_JUR"))
                            End If

                            i += 1
                        Loop
                    End If

                    If AddRowHinKei(strErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If

                End With

' Filtered and written items both land here, so progress and the cancel check run once per balance
' row. Application.DoEvents lets the cancel button's click be processed during the loop.
NEXT_LOOP:
                Call m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ' Every sheet, including the hidden template, keeps its last m_spdRows rows frozen.
            ' With m_spdRows = 1, the totals row stays at the bottom while scrolling.
            For i = 0 To spdMain.Sheets.Count - 1 Step 1
                spdMain.Sheets(i).FrozenTrailingRowCount = m_spdRows
            Next

            'VIEW制御
            spdMain.Sheets(0).Visible = False
            ' The template sheet 0 is hidden. Index 1 is the first generated sheet and exists only
            ' if at least one item passed the filters.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheetIndex = 1
            End If

            nRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        ShowData = nRet

    End Function

    ''' <summary>
    ''' Returns 0 once every named style is registered and -255 otherwise. Each helper result other
    ''' than 0 stops the remaining setup, leaving its text in strErrMsg for the Finally block.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim nRet As Integer = -255
        Dim nPos As Integer

        Try

            ' These settings apply to the control and to sheet 0. Generated sheets inherit the
            ' sheet-level ones through the XML copy in ShowData.
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            'デフォルト書式を登録
            nPos = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Named styles are registered on spdMain itself, so every sheet can use them by name,
            ' including the copies ShowData makes.
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            nPos = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If
            nPos = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            ' Amount style with 0 decimals and a range of ±99999999999999. The TANKA, SUR and JUR
            ' styles below differ only in their decimal counts, taken from FK01 settings.
            nPos = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            nPos = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            nPos = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            nPos = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nPos <> 0 Then
                GoTo PROC_EXIT
            End If

            ' Columns 20 and 21 hold the type code and key that spdMain_CellDoubleClick reads.
            ' They are hidden on the template, so the clones hide them too.
            spdMain.Sheets(0).Columns(20, 21).Visible = False

            '路線非表示
            spdMain.Sheets(0).Columns(18).Visible = False


            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        SetSpdDefine = nRet

    End Function


    ''' <summary>
    ''' Opens the input program tied to the double-clicked row, passing the row's key from column
    ''' 21. The form is disabled while the program starts. Because every Exit Sub still runs
    ''' Finally, the form is always re-enabled and any message set before the exit is shown.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrMsg As String = ""
        Dim strPgId As String
        Dim strRenDat As String = ""
        Dim strPgNm As String = ""
        Dim nCode As Integer
        Dim strUrikake As String
        Dim hwnd As IntPtr

        Try


            ' The user needs either the edit or the view right for the program tied to the code.
            ' Codes not listed here pass this check but match no branch below, so they open
            ' nothing.
            Select Case spdMain.ActiveSheet.Cells(e.Row, 20).Text
                Case "5"
                    If FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) = False And _
                       FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp) = False Then
                        Exit Sub
                    End If
                Case "1"
                    If FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) = False And _
                       FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp) = False Then
                        Exit Sub
                    End If
                Case "711", "712"
                    If FK01_Kengen_CanEdit(m_nKyokaKbn_NskInp) = False And _
                       FK01_Kengen_CanSyokai(m_nKyokaKbn_NskInp) = False Then
                        Exit Sub
                    End If

                Case "A10", "A11"
                    If FK01_Kengen_CanEdit(m_nKyokaKbn_PrdInp) = False And _
                       FK01_Kengen_CanSyokai(m_nKyokaKbn_PrdInp) = False Then
                        Exit Sub
                    End If
            End Select

            ' An empty or "0" key means the row has nothing to open. Rows from other helpers, such
            ' as the carry-forward or totals row, may leave it blank.
            strUrikake = spdMain.ActiveSheet.Cells(e.Row, 21).Text

            'OPERATIONMODEがREADONLY時でも反応するため制御追加
            If strUrikake = "" Or _
               strUrikake = "0" Then
                Exit Sub
            End If

            '多重呼び出し抑止
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Space-separated argument string: company code, input user, terminal, terminal name,
            ' a fixed "0 即時修正" pair, then the row key.
            strRenDat = gstrKaiCd & " " & gstrInpMan & " " _
                            & gstrTanmatu & " " & gstrTanmatuName _
                            & " 0 即時修正 " & strUrikake

            Select Case spdMain.ActiveSheet.Cells(e.Row, 20).Text
                Case "5"
                    ' A negative result ends silently with whatever message the check left. A
                    ' result of 15 means the program is already shown, and the user is told to
                    ' close it first.
                    nCode = FK01_FncCheckHyojiPG(C_URIINP_PGID, hwnd, strErrMsg)

                    If nCode < 0 Then
                        Exit Sub
                    End If

                    If nCode = 15 Then
                        MessageBox.Show("売上入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    strPgNm = ""
                    strPgId = ""

                    ' A positive result means another terminal holds the program. The message
                    ' names it using the id returned in strPgId and is shown by the Finally block.
                    nCode = FK01_FncEntry_PGID(C_URIINP_PGID, strPgNm, strPgId, strErrMsg, False)

                    If nCode <> 0 Then
                        If nCode > 0 Then
                            strErrMsg = "他の端末で 『" & strPgId & "』 が起動されているため、" & vbCrLf & "この端末で 『売上入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    ' Process.Start returns Nothing when no new process is started, which is
                    ' treated as a launch failure.
                    If Process.Start(m_exePath_UriInp, strRenDat) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If

                    Dim i As Integer

                    i = 0
                    ' Polls every 100 ms. Result 15 means the handle row is not there yet, and
                    ' polling stops after the 51st such result, about 5 seconds. ReadPgHandle
                    ' shows and clears its own errors, so Case Else exits without a second
                    ' message.
                    While True
                        Thread.Sleep(100)
                        nCode = ReadPgHandle(C_URIINP_PGID, strErrMsg)
                        Select Case nCode
                            Case 0
                                Exit While
                            Case 15
                                i += 1
                                If i > 50 Then
                                    Exit While
                                End If

                            Case Else
                                Exit Sub
                        End Select
                    End While


                Case "1"
                    ' Same sequence as the "5" branch, using the SIR program id and executable
                    ' path.
                    nCode = FK01_FncCheckHyojiPG(C_SIRINP_PGID, hwnd, strErrMsg)

                    If nCode < 0 Then
                        Exit Sub
                    End If

                    If nCode = 15 Then
                        MessageBox.Show("仕入入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    strPgNm = ""
                    strPgId = ""
                    nCode = FK01_FncEntry_PGID(C_SIRINP_PGID, strPgNm, strPgId, strErrMsg, False)

                    If nCode <> 0 Then
                        If nCode > 0 Then
                            strErrMsg = "他の端末で 『" & strPgId & "』 が起動されているため、" & vbCrLf & "この端末で 『仕入入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    If Process.Start(m_exePath_SirInp, strRenDat) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If

                    Dim i As Integer

                    i = 0
                    While True
                        Thread.Sleep(100)
                        nCode = ReadPgHandle(C_SIRINP_PGID, strErrMsg)
                        Select Case nCode
                            Case 0
                                Exit While
                            Case 15
                                i += 1
                                If i > 50 Then
                                    Exit While
                                End If
                            Case Else
                                Exit Sub
                        End Select
                    End While


                Case "711", "712"
                    ' Same sequence as the "5" branch, shared by codes 711 and 712, using the NSK
                    ' program id and path.
                    nCode = FK01_FncCheckHyojiPG(C_NSKINP_PGID, hwnd, strErrMsg)

                    If nCode < 0 Then
                        Exit Sub
                    End If

                    If nCode = 15 Then
                        MessageBox.Show("入出庫入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    strPgNm = ""
                    strPgId = ""
                    nCode = FK01_FncEntry_PGID(C_NSKINP_PGID, strPgNm, strPgId, strErrMsg, False)

                    If nCode <> 0 Then
                        If nCode > 0 Then
                            strErrMsg = "他の端末で 『" & strPgId & "』 が起動されているため、" & vbCrLf & "この端末で 『入出庫入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    If Process.Start(m_exePath_NskInp, strRenDat) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If

                    Dim i As Integer

                    i = 0
                    While True
                        Thread.Sleep(100)
                        nCode = ReadPgHandle(C_NSKINP_PGID, strErrMsg)
                        Select Case nCode
                            Case 0
                                Exit While
                            Case 15
                                i += 1
                                If i > 50 Then
                                    Exit While
                                End If
                            Case Else
                                Exit Sub
                        End Select
                    End While

                Case "A10", "A11"
                    ' Same sequence as the "5" branch, shared by A10 and A11, using the PRD
                    ' program id and path.
                    nCode = FK01_FncCheckHyojiPG(C_PRDINP_PGID, hwnd, strErrMsg)

                    If nCode < 0 Then
                        Exit Sub
                    End If

                    If nCode = 15 Then
                        MessageBox.Show("生産入力画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    strPgNm = ""
                    strPgId = ""
                    nCode = FK01_FncEntry_PGID(C_PRDINP_PGID, strPgNm, strPgId, strErrMsg, False)

                    If nCode <> 0 Then
                        If nCode > 0 Then
                            strErrMsg = "他の端末で 『" & strPgId & "』 が起動されているため、" & vbCrLf & "この端末で 『生産入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    If Process.Start(m_exePath_PrdInp, strRenDat) Is Nothing Then
                        strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                        Exit Sub
                    End If

                    Dim i As Integer

                    i = 0
                    While True
                        Thread.Sleep(100)
                        nCode = ReadPgHandle(C_PRDINP_PGID, strErrMsg)
                        Select Case nCode
                            Case 0
                                Exit While
                            Case 15
                                i += 1
                                If i > 50 Then
                                    Exit While
                                End If
                            Case Else
                                Exit Sub
                        End Select
                    End While


            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '多重呼び出し抑止解除
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a row matching the program, this terminal and company with
    ''' a non-zero HWND, 15 when ExecuteAdapter reports Inv, and -255 on error. Errors are shown
    ''' here, and PO_ErrMsg is cleared before returning.
    ''' </summary>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim strRWSQL As String
        Dim cnV1 As Com01Err = Nothing
        Dim ds As DataSet = Nothing
        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            ' A blank id, after trimming, is rejected before any query is sent.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo PROC_EXIT
            End If

            strRWSQL = ""
            ' Single quotes in each value are doubled so they stay inside the SQL string literals.
            strRWSQL = strRWSQL + "SELECT HWND FROM C14_ACTIVE_PG "
            strRWSQL = strRWSQL + " WHERE"
            strRWSQL = strRWSQL + "   HWND <> 0 AND "
            strRWSQL = strRWSQL + "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strRWSQL = strRWSQL + "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strRWSQL = strRWSQL + "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet()
            cnV1 = gcnnMain.ExecuteAdapter(strRWSQL, ds, "")
            If cnV1 < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            ' This code is passed back as 15, the value the caller's polling loop retries on.
            If cnV1 = Com01Def.Com01Err.Inv Then
                nRet = 15
                GoTo PROC_EXIT
            End If

            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Clearing PO_ErrMsg after showing it means the caller gets only the return code, so
            ' the same message is not shown twice.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

PROC_EXIT:
        ReadPgHandle = nRet

    End Function


    ''' <summary>
    ''' ｽﾌﾟﾚｯﾄﾞに行を追加処理します
    ''' </summary>
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255

        Try
            ' Unlike the other methods here, this one shows no message box. Exception text is
            ' returned through PO_ErrMsg for the caller to report.
            PO_ErrMsg = ""

            Dim sheet As FarPoint.Win.Spread.SheetView
            Dim cntRow As Integer
            Dim cntOldRow As Integer

            sheet = spdMain.ActiveSheet

            cntOldRow = sheet.RowCount
            ' New rows go after the existing ones. For example, RowCount 3 with m_spdRows 1 gives
            ' RowCount 4, and the new row has index 3.
            sheet.RowCount = sheet.RowCount + m_spdRows

            ' Every cell of the new block first gets the left-aligned text style. The per-column
            ' styles below then override it.
            sheet.Cells(cntOldRow, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            cntRow = sheet.RowCount - m_spdRows

            ' cntRow is the first new row, equal to cntOldRow, so only that row gets the column
            ' styles when m_spdRows is above 1. Columns 10, 12, 14 and 16 take SUR and 11, 13, 15
            ' and 17 take JUR.
            sheet.Cells(cntRow, 2).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(cntRow, 1).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(cntRow, 6).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(cntRow, 18).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(cntRow, 9).StyleName = C_STYLENAME_TEXT_CENTER
            sheet.Cells(cntRow, 8).StyleName = C_STYLENAME_TANKA

            sheet.Cells(cntRow, 10).StyleName = C_STYLENAME_SUR
            sheet.Cells(cntRow, 11).StyleName = C_STYLENAME_JUR
            sheet.Cells(cntRow, 12).StyleName = C_STYLENAME_SUR
            sheet.Cells(cntRow, 13).StyleName = C_STYLENAME_JUR

            sheet.Cells(cntRow, 14).StyleName = C_STYLENAME_SUR
            sheet.Cells(cntRow, 15).StyleName = C_STYLENAME_JUR

            sheet.Cells(cntRow, 16).StyleName = C_STYLENAME_SUR
            sheet.Cells(cntRow, 17).StyleName = C_STYLENAME_JUR

            ' Draws lines over the m_spdRows new rows across all columns, starting at cntOldRow. A
            ' negative result ends the method with -255.
            If SpdWriteKeisen(False, cntOldRow, 0, m_spdRows, sheet.ColumnCount, True, False, False, False) < 0 Then
                GoTo PROC_EXIT
            End If
            sheet = Nothing

            nRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

PROC_EXIT:
        AddSpdRow = nRet

    End Function

End Class
