' Handles the attachment shown in lblFilePath, opens that attachment, moves to the neighbouring
' slip by number, and declares the private structures the form uses. The chosen file's full path
' is kept in lblFilePath.Tag, and the handlers read it from there. When gunyWEB_REPORT_OPTION is
' Ari, the file's extension decides the state of chkDenchoUpload, and m_WRFileChangeFl and
' m_WRFileClearFl record whether a file was picked or cleared. MoveDenpyo looks up the adjacent
' DEN_NO in D31_SIR_HD, loads that slip through m_clsSir, fills the header controls and m_Target,
' then switches mode through SubModeEdit_2. Each handler collects its error text in a string, and
' its Finally block shows that text once.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread

Imports MiteRio.FkDb
Imports MiteRio.FkCom01
Imports MiteRio.Com00Def
Imports MiteRio.FKDef
Imports MiteRio.FkCom02

Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob


Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '--- 編集モード

    '--- 編集状態中の伝票番号

    '--- 仕入クラス

    '--- 編集前の仕入ヘッダ
    '--- 編集後の仕入ヘッダ

    Private Sub btnFileSansyo_Click(sender As Object,
                             e As EventArgs) Handles btnFileSansyo.Click

        ' wrMsg stays empty unless the Catch block fills it, so the Finally block shows a message
        ' only after an exception.
        Dim wrMsg As String = ""

        Try

            Dim wrOFD As New OpenFileDialog

            ' If a path is already held, the dialog opens in that path's folder; otherwise it
            ' opens on the desktop.
            If CStr(lblFilePath.Tag).Trim <> "" Then
                Dim PathName As String = ""
                If CStr(lblFilePath.Tag).Trim.Substring(0, 8) = "https://" Then
                    PathName = System.IO.Path.GetDirectoryName(m_SirNew.FILE_PATH.Trim())
                Else
                    PathName = System.IO.Path.GetDirectoryName(CStr(lblFilePath.Tag).Trim())
                End If

                wrOFD.InitialDirectory = PathName
            Else
                wrOFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If

            wrOFD.Title = "ファイルを選択してください"

            ' RestoreDirectory makes the dialog put the process's current directory back after it
            ' closes.
            wrOFD.RestoreDirectory = True

            If wrOFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Text displays the path and Tag holds the same path; the other handlers read only
                ' the Tag.
                lblFilePath.Text = wrOFD.FileName
                lblFilePath.Tag = wrOFD.FileName

                ' Only with the web report option set to Ari does the extension change the upload
                ' checkbox.
                If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                    Dim strExtension As String = ""

                    strExtension = Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower()

                    ' The extension is lowercased first, so "Scan.PDF" gives ".pdf" and leaves the
                    ' box checked and enabled, while ".docx" leaves it unchecked and disabled.
                    If strExtension = ".pdf" _
                    Or strExtension = ".jpeg" _
                    Or strExtension = ".jpg" _
                    Or strExtension = ".bmp" _
                    Or strExtension = ".png" _
                    Or strExtension = ".csv" _
                    Or strExtension = ".txt" Then
                        chkDenchoUpload.Checked = True
                        chkDenchoUpload.Enabled = True
                    Else
                        chkDenchoUpload.Checked = False
                        chkDenchoUpload.Enabled = False
                    End If

                    ' Records that a new file was chosen and cancels any clear recorded earlier by
                    ' btnFileClear_Click.
                    m_WRFileChangeFl = True
                    m_WRFileClearFl = False
                End If

                ' Picking a file counts as a change whether or not the web report option is on.
                ChangeKosinBtnStateToCanUse()
            End If

            ' Focus moves past the button even when the dialog is cancelled.
            Call Com09.SetFocusToNextControl(Me, btnFileSansyo, True, True, True)

        Catch ex As System.Exception
            Dim st As New StackTrace(0)
            ' The text joins the exception message with the class and method name of the current
            ' stack frame, which is this handler.
            wrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name


        Finally
            '--- エラーならメッセージ表示   
            If wrMsg <> Nothing Then
                Call MessageBox.Show(wrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Empties the attachment path. With the web report option on, the extension of the file being
    ''' removed decides whether m_WRFileClearFl is set; m_WRFileChangeFl is not touched here.
    ''' </summary>
    Private Sub btnFileClear_Click(sender As Object, e As EventArgs) Handles btnFileClear.Click

        If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
            Dim strExtension As String = ""

            ' The extension is read before the Tag is emptied below, so it belongs to the file
            ' being removed.
            strExtension = Path.GetExtension(CStr(lblFilePath.Tag).Trim()).ToLower()

            ' When lblMode reads "新規伝票", the box is unchecked and disabled and no clear flag is
            ' set, whatever the extension.
            If lblMode.Text = "新規伝票" Then
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                If strExtension = ".pdf" _
                Or strExtension = ".jpeg" _
                Or strExtension = ".jpg" _
                Or strExtension = ".bmp" _
                Or strExtension = ".png" _
                Or strExtension = ".csv" _
                Or strExtension = ".txt" Then
                    ' The box shows checked but is locked, and m_WRFileClearFl records the clear
                    ' of an uploadable file.
                    chkDenchoUpload.Checked = True
                    chkDenchoUpload.Enabled = False
                    m_WRFileClearFl = True
                Else
                    chkDenchoUpload.Checked = False
                    chkDenchoUpload.Enabled = False
                End If
            End If
        End If

        ' Text and Tag are both emptied, so the other handlers see no path.
        lblFilePath.Text = ""
        lblFilePath.Tag = ""

        ChangeKosinBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Opens the attachment. With the web report option on, a stored record with a non-blank
    ''' CHOBO_ID is downloaded through MDL_FK30_WebReport. In every other case the path in
    ''' lblFilePath.Tag is opened directly, if there is one.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked

        Dim wrRegInfoPath As String = ""
        Dim wrDownloadPath As String = ""
        Dim wrMsg As String = ""

        Try

            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                Dim inttRtn As Integer
                ' Each web report step returns 0 on success. Any other value leaves the handler at
                ' once, and the Finally block still runs and shows whatever text is in wrMsg.
                inttRtn = MDL_FK30_WebReport.ConnectToWebReportDB(wrMsg)
                If inttRtn <> 0 Then Exit Sub

                inttRtn = MDL_FK30_WebReport.GetWRAzureInfo(wrMsg)
                If inttRtn <> 0 Then Exit Sub

                Dim dstRecAnothers As New System.Data.DataSet
                ' The record is looked up by the program id and m_SirOld.DATA_NO, the number of
                ' the slip as it was loaded.
                inttRtn = MDL_FK30_WebReport.GetWRChoboInfo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID, CStr(m_SirOld.DATA_NO), MDL_FK30_WebReport.m_PgTableInfo.PG_NM, dstRecAnothers, wrMsg, "1", "")
                If inttRtn <> 0 Then Exit Sub

                ' When no row is found, or the first row's CHOBO_ID is blank, the handler falls
                ' back to the local Tag path.
                If dstRecAnothers.Tables(0).Rows.Count <> 0 Then
                    ' Webreport管理テーブルにデータがある場合、Webreportから取得する
                    If Not CStr(dstRecAnothers.Tables(0).Rows(0)("CHOBO_ID")).Trim = "" Then
                        ' The download folder is the value saved under this form's name in the
                        ' program's ini file. If the read fails or the value is blank,
                        ' FK01.gstrMyTmpDirNm is used.
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", wrRegInfoPath) = 0 And wrRegInfoPath <> "" Then
                            wrDownloadPath = wrRegInfoPath
                        Else
                            wrDownloadPath = FK01.gstrMyTmpDirNm
                        End If

                        inttRtn = MDL_FK30_WebReport.DownloadWRChobo("in", "", MDL_FK30_WebReport.m_PgTableInfo.PG_ID,
                                                                     dstRecAnothers, wrDownloadPath, wrMsg)
                        If inttRtn <> 0 Then
                            Exit Sub
                        End If

                        ' The folder is written back only after a successful download, so the next
                        ' download starts from the same place.
                        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", wrDownloadPath)
                    Else
                        If CStr(lblFilePath.Tag).Trim <> "" Then
                            COM08_OpenFile(CStr(lblFilePath.Tag).Trim)
                        End If
                    End If
                Else
                    If CStr(lblFilePath.Tag).Trim <> "" Then
                        COM08_OpenFile(CStr(lblFilePath.Tag).Trim)
                    End If
                End If
            Else
                If CStr(lblFilePath.Tag).Trim <> "" Then
                    COM08_OpenFile(CStr(lblFilePath.Tag).Trim)
                End If
            End If

        Catch ex As System.Exception
            Dim st As New StackTrace(0)
            wrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name


        Finally
            '--- エラーならメッセージ表示   
            If wrMsg <> Nothing Then
                Call MessageBox.Show(wrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' PI_ZengoFl 0 moves to the previous slip and any other value to the next one. The neighbour's
    ''' DEN_NO is found first, then the pending input is confirmed, then the slip is loaded, and
    ''' finally the mode is set.
    ''' </summary>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        '--- PI_ZengoFl    i   0:前伝票    1:後伝票
        Dim wrErrMsg As String = ""
        Dim wrRtn As Integer
        Dim wrSirLst As New List(Of CLS_D31_Sir.gtypSirHd)
        Dim wrStr As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim wrDstInfo As DataSet = Nothing
        Dim wrDenNo As String = ""
        Dim wrFindSirCnt As Integer

        Dim wrMoveDenNo As String = ""

        Try
            wrDenNo = txtDenNo.Text

            ' A blank number becomes "999999999", so "previous" finds the highest stored DEN_NO
            ' below it and "next" finds none, because that value itself is excluded.
            If wrDenNo.Trim = "" Then
                wrDenNo = "999999999"
            End If

            If PI_ZengoFl = 0 Then
                '--- 前伝票

                wrStr.Length = 0
                wrStr.AppendLine("SELECT ")
                wrStr.AppendLine("DEN_NO ")
                wrStr.AppendLine("FROM ")
                wrStr.AppendLine("D31_SIR_HD ")
                wrStr.AppendLine("WHERE ")
                ' DEN_NO is compared as a quoted string, so the order is character order. For
                ' example, from "000000120" the DESC query returns "000000119" as its first row.
                ' Single quotes are doubled before the value is embedded.
                wrStr.AppendLine("DEN_NO < '" & Replace(wrDenNo, "'", "''") & "' AND ")
                ' Only rows with SIR_DEN_TYPE_FL 0 that belong to the current company gstrKaiCd
                ' are considered.
                wrStr.AppendLine("SIR_DEN_TYPE_FL = " & 0 & " AND ")
                wrStr.AppendLine("DEN_NO <> '" & 999999999 & "' AND ")
                wrStr.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                wrStr.AppendLine("ORDER BY ")
                wrStr.AppendLine("DEN_NO DESC ")

                wrDstInfo = New DataSet()
                ' On Ok the first row is the nearest number. Inv is treated as having no neighbour
                ' and reported as the first slip; Exit Sub still lets the Finally block show
                ' wrErrMsg.
                Select Case gcnnMain.ExecuteAdapter(wrStr.ToString, wrDstInfo, "")
                    Case Com01Def.Com01Err.Ok
                        wrMoveDenNo = CStr(wrDstInfo.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        wrErrMsg = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        wrErrMsg = "仕入データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            Else
                '--- 後伝票

                wrStr.Length = 0
                wrStr.AppendLine("SELECT ")
                wrStr.AppendLine("DEN_NO ")
                wrStr.AppendLine("FROM ")
                wrStr.AppendLine("D31_SIR_HD ")
                wrStr.AppendLine("WHERE ")
                wrStr.AppendLine("DEN_NO > '" & Replace(wrDenNo, "'", "''") & "' AND ")
                wrStr.AppendLine("SIR_DEN_TYPE_FL = " & 0 & " AND ")
                wrStr.AppendLine("DEN_NO <> '" & 999999999 & "' AND ")
                wrStr.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                wrStr.AppendLine("ORDER BY ")
                wrStr.AppendLine("DEN_NO ASC ")

                wrDstInfo = New DataSet()
                ' Mirror of the previous branch: the ASC order makes the first row the smallest
                ' DEN_NO above the current one.
                Select Case gcnnMain.ExecuteAdapter(wrStr.ToString, wrDstInfo, "")
                    Case Com01Def.Com01Err.Ok
                        wrMoveDenNo = CStr(wrDstInfo.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        wrErrMsg = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        wrErrMsg = "仕入データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            End If

            ' In add or edit modes, an enabled btnF5 is taken as unsaved input and needs
            ' confirmation. Declining leaves before anything is loaded or changed.
            Select Case m_Mode

                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", _
                                        C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    '--- 伝票照会モード変更

                    m_Mode = MyMode.Edit_1

                ' Any mode not listed here keeps its value, and the mode switch at the end then
                ' makes no call.
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1

            End Select

            ' The condition is narrowed to the single number wrMoveDenNo. Rows are ordered newest
            ' DEN_YMD first, then by highest DATA_NO.
            With m_clsSir.m_Joken
                .Initialize()
                .DenNo_Fr = wrMoveDenNo
                .DenNo_To = wrMoveDenNo
                .SirDenTypeFl = 0
                .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
            End With

            ' One DEN_NO can match several rows. With more than one row, ShowSansyoForDenNo is
            ' called with wrFindSirCnt; with a single row, index 0 is used.
            wrRtn = m_clsSir.GetDenpyoLst(wrSirLst, wrErrMsg, True)
            If wrRtn = 0 Then
                wrFindSirCnt = 0
                If wrSirLst.Count > 1 Then
                    Call ShowSansyoForDenNo(wrSirLst, wrFindSirCnt)
                End If

                With wrSirLst(wrFindSirCnt)
                    txtDenNo.Text = CStr(.DEN_NO)
                    '--- テキストへ表示
                    txtHtuNo.Text = .HTU_NO
                    ' Modified is cleared after each filled field, so loaded values are not
                    ' flagged as typed changes.
                    txtHtuNo.Modified = False

                    txtJyuNo.Text = .JYU_NO
                    txtJyuNo.Modified = False

                    txtSirskCd.Text = .SIRSK_CD
                    txtSirskCd.Modified = False
                    txtSirskNm1.Text = .SIRSK_NM1
                    txtSirskNm2.Text = .SIRSK_NM2

                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                End With

                ' m_Target takes the identifiers and flags of the chosen row and is used as the
                ' slip now being worked on.
                With m_Target
                    .HDATA_NO = wrSirLst(wrFindSirCnt).HDATA_NO
                    .JDATA_NO = wrSirLst(wrFindSirCnt).JDATA_NO
                    .DATA_NO = wrSirLst(wrFindSirCnt).DATA_NO

                    .GENKAKE_FL = wrSirLst(wrFindSirCnt).GENKAKE_FL
                    .TAX_PROC_FL = wrSirLst(wrFindSirCnt).TAX_PROC_FL
                    .MEMO = wrSirLst(wrFindSirCnt).MEMO
                End With
            Else
                ' On failure the header is blanked, the tax choice returns to SeiqSoto, and
                ' m_Target is reset.
                txtDenNo.Text = ""
                txtHtuNo.Text = ""
                txtHtuNo.Modified = False
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False
                txtSirskCd.Text = ""
                txtSirskCd.Modified = False
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""

                Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

                With m_Target
                    .Initialize()
                End With

                ' A return code of 15 shows no box. Any other failure is shown here and wrErrMsg
                ' is then cleared, so the Finally block does not show it a second time.
                If wrRtn <> 15 Then
                    MessageBox.Show(wrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wrErrMsg = ""
                End If
            End If

            ' txtDenNo is marked unmodified because it was set by code, not typed.
            txtDenNo.Modified = False
            lblDenNo_Title.Text = "伝票No"

            '--- 伝票照会モード
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    ' Add and edit modes all end in Edit_2, and both delete modes end in Delete_2.
                    Call SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace(0)
            wrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If wrErrMsg <> "" Then
                MessageBox.Show(wrErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnFileClear_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFileClear.MouseDown

    End Sub

    '----------------------------------------------------------------------
    '   変数型定義
    '----------------------------------------------------------------------

    Private Structure typGamenKyoka
        ''' <summary>
        ''' Five permission flags, all set to True by Initialize.
        ''' </summary>
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public RowMov As Boolean
        Public DbKousin As Boolean

        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' Totals over the detail lines: the overall total, then separate Kake_ and Syokeihi_
    ''' subtotals, including counts of taxed lines. Initialize sets every field to zero.
    ''' </summary>
    Private Structure typBdTotal
        Public LineCnt As Integer
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public GAI_KIN As Decimal
        Public Kake_LineCnt As Integer
        Public Kake_LineCnt_Kazei As Integer
        Public Kake_KIN As Decimal
        Public Kake_ZEIOFF As Decimal
        Public Kake_ZEI As Decimal
        Public Syokeihi_LineCnt As Integer
        Public Syokeihi_LineCnt_Kazei As Integer
        Public Syokeihi_KIN As Decimal
        Public Syokeihi_ZEIOFF As Decimal
        Public Syokeihi_ZEI As Decimal

        Public Sub Initialize()
            LineCnt = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            GAI_KIN = 0
            Kake_LineCnt = 0
            Kake_LineCnt_Kazei = 0
            Kake_KIN = 0
            Kake_ZEIOFF = 0
            Kake_ZEI = 0
            Syokeihi_LineCnt = 0
            Syokeihi_LineCnt_Kazei = 0
            Syokeihi_KIN = 0
            Syokeihi_ZEIOFF = 0
            Syokeihi_ZEI = 0
        End Sub
    End Structure

    '   新規・編集中のデータを識別するための項目
    Private Structure typTarget
        ''' <summary>
        ''' DATA_NO, HDATA_NO and JDATA_NO identify the slip being added or edited.
        ''' </summary>
        Public DATA_NO As Integer
        Public HDATA_NO As Integer
        Public JDATA_NO As Integer
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public MEMO As String

        Public SHIP_VIA As String

        Public TUKA_CD As String
        Public GAI_TANKA_KETA As Integer
        Public GAI_KIN_KETA As Integer
        ''' <summary>
        ''' Initialize sets GENKAKE_FL to Kake, TAX_PROC_FL to SeiqSoto, TUKA_CD to "JPY" and both
        ''' GAI_*_KETA values to 0.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            HDATA_NO = 0
            JDATA_NO = 0
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            MEMO = ""

            SHIP_VIA = ""

            TUKA_CD = "JPY"
            GAI_TANKA_KETA = 0
            GAI_KIN_KETA = 0

        End Sub
    End Structure

    ''' <summary>
    ''' Initialize clears every date except StartUpSysYmd, which keeps its value.
    ''' </summary>
    Private Structure typKjnDate
        Public StartUpSysYmd As String
        Public TaxKjnYmd As String
        Public RateKjnYmd As String
        Public ZaikoKjnYmd As String
        '--- 　　　　　消費税率及び為替レート算出基準日
        Public DefaultDenYmd As String
        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            ZaikoKjnYmd = ""
            '--- 　　　　　消費税率及び為替レート算出基準日
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds TaxKjnYmd and RateKjnYmd separately from typKjnDate; Initialize empties both.
    ''' </summary>
    Private Structure typPreVal
        Public TaxKjnYmd As String
        Public RateKjnYmd As String
        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Holds JigyouCd and SirskCd; Initialize empties both.
    ''' </summary>
    Private Structure typChokusoKnskInitJoken
        Public JigyouCd As String
        Public SirskCd As String

        Public Sub Initialize()
            JigyouCd = ""
            SirskCd = ""

        End Sub
    End Structure
    ''' <summary>
    ''' Same fields and Initialize as typChokusoKnskInitJoken.
    ''' </summary>
    Private Structure typHinKnskInitJoken
        Public JigyouCd As String
        Public SirskCd As String

        Public Sub Initialize()
            JigyouCd = ""
            SirskCd = ""

        End Sub
    End Structure

    ''' <summary>
    ''' One detail row. It holds the slip fields, lookup texts (*_RM), the Nyuuka* totals and the
    ''' Hin_* values.
    ''' </summary>
    Private Structure typMeiHLineNoInput

        '   明細項目
        Public Hd_HDATA_NO As Integer
        Public Hd_HTU_NO As String
        Public Hd_CNTER As Integer
        Public HMEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer
        Public NYUUKA_FL As genmNyuukaFl
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public G_TANKA_FL As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public TANI_JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        Public JUR As Decimal
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public NOUKI_YMD As String
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public BIKOU As String
        Public BIKOU2 As String
        Public CHECK_MK As Integer
        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public Sou_JIGYOU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As genmHinSyuBnr
        Public KAZEI_RM As String
        Public NyuukaCnt As Integer
        Public NyuukaSur As Decimal
        Public NyuukaJur As Decimal
        Public NyuukaKin As Decimal
        Public Hin_TUKA_CD As String
        Public Hin_JIGYOU_CD As String
        Public Hin_KAZEI_SIRCD As String
        Public Hin_LOT_FL As genmLotFl
        Public Hin_SYOKEIHI_FL As Integer
        Public Hin_TANI_JUR As Decimal
        Public Hin_HIRI_SUR As Decimal
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi

        Public Hin_JUR_TANI_NM As String

        ''' <summary>
        ''' Initialize sets G_TANKA_FL to "P", NYUUKA_FL to Mi, HIN_SYU_BNR to 0, Hin_LOT_FL to
        ''' Normal and Hin_ZAIKO_YOUHI to NotNeed. Every other field becomes empty or zero.
        ''' </summary>
        Public Sub Initialize()

            Hd_HDATA_NO = 0
            Hd_HTU_NO = ""
            Hd_CNTER = 0
            HMEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            JDATA_NO = 0
            JYU_NO = ""
            JMEI_SEQ = 0
            JLINE_NO = 0
            NYUUKA_FL = genmNyuukaFl.Mi
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KAZEI_CD = ""
            ZEIRIT = 0
            G_TANKA_FL = "P"
            IRI_SUR = 0
            CASE_SUR = 0
            TANI_JUR = 0
            SUR = 0
            TANI_NM = ""
            JUR = 0
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            NOUKI_YMD = ""
            GAI_TANKA = 0
            GAI_KIN = 0
            BIKOU = ""
            BIKOU2 = ""
            CHECK_MK = 0
            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""
            HIN_SYU_RM = ""
            HIN_SYU_BNR = CType(0, genmHinSyuBnr)
            KAZEI_RM = ""
            NyuukaCnt = 0
            NyuukaSur = 0
            NyuukaJur = 0
            NyuukaKin = 0
            Hin_LOT_FL = genmLotFl.Normal
            Hin_SYOKEIHI_FL = 0
            Hin_TUKA_CD = ""
            Hin_JIGYOU_CD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0
            Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
            Hin_JUR_TANI_NM = ""

        End Sub

    End Structure

    '----------------------------------------------------------------------
    '   バックグラウンドプロシージャー連携用変数
    '----------------------------------------------------------------------
    Private Structure typBgKousinInfo
        ''' <summary>
        ''' Initialize sets TaskType to Empty, Result to Err, FocusRow and FocusCol to -1, and
        ''' FocusCtl to Nothing.
        ''' </summary>
        Public TaskType As bgKousinType
        Public MntYmd As String
        Public Result As bgKousinResult
        Public ErrMsg As String
        Public SaiWrnMsg As String
        Public DenNoMsg As String
        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control

        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing

        End Sub
    End Structure
    Partial Private Structure typBgKickInfo
        ''' <summary>
        ''' Has no Initialize method, so its fields keep the structure defaults until they are set.
        ''' </summary>
        Public TaskType As bgKickType
        Public TargetPgId As String
        Public TargetPgNm As String
        Public TargetExeNm As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String
    End Structure

End Class
