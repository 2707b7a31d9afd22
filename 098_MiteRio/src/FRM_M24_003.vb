' Exports account master records to an Excel workbook built with EPPlus, or to a delimited
' Shift_JIS text file, filtered by the code range and the in-use check box on this form. Both
' export buttons share btnExcel_Click, which checks that the template workbook exists and fills
' the column list with CreateKoumokuList. It then lets MasterOutputForm choose the columns and the
' file, deletes any old file, and calls MakeExcel_Direct or MakeTxt. Each writer calls SetJoken to
' copy the filters into the shared MDL_M24_Main.m_clsKoza condition before GetKoza, and shows a
' progress form in m_frmSyori that is checked for cancel after every row. Writers return 0 on
' success and -255 otherwise, and pass any error text back through a ByRef string that the caller
' shows.
Imports System.IO
Imports OfficeOpenXml
Imports GrapeCity.Win.Editors
Public Class FRM_M24_003

#Region "クラス変数"
    ''' <summary>
    ''' Appended to FK01.gstrXlsDirNm, which is why it starts with a backslash; btnExcel_Click
    ''' refuses both Excel and text export when this file is missing.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_口座.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_口座Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set in Load; when Nothing, Excel is treated as unavailable, so the second tab is removed and
    ''' the Excel button is disabled.
    ''' </summary>
    Private m_ExcelType As Type = Nothing
    ''' <summary>
    ''' Progress form shared by MakeTxt and MakeExcel_Direct; each creates a new one at its start
    ''' and closes and clears it in its Finally block.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing           '処理中画面

#Region "変数"
    ''' <summary>
    ''' Built in Load from the program ID and name; btnDesignXls_Click opens this book from the
    ''' Excel directory.
    ''' </summary>
    Public m_ExcelTemplateNm As String      'ExcelテンプレートのBook名
#End Region

#End Region

#Region "イベントプロシージャ"

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''      フォームロード時処理 </summary>
    ''' <param name="sender">       のイベントハンドラ</param>
    ''' <param name="e">            イベント引数</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------
    Private Sub FRM_M24_003_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim wMsgTtl As String

        ' Any error message is collected here and shown once in Finally, so an exception never
        ' leaves Load.
        wMsgTtl = ""
        Try
            ' ショートカットキーの設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            'MSExcel使用可能チェック
            m_ExcelType = Type.GetType("Excel.Application, Excel")
            If m_ExcelType Is Nothing Then
                ' The count guard keeps RemoveAt(1) from throwing when the form has only one tab.
                If Me.TabControl1.TabPages.Count > 1 Then
                    Me.TabControl1.TabPages.RemoveAt(1)
                End If
                btnExcel.Enabled = False
            End If
            '初期表示の実行はフォーム起動元のクラスで行う
            '開始情報を設定
            ' 検索条件
            Me.txtCd1.Text = ""
            Me.txtCd1.CdCheck()
            Me.txtCd2.Text = ""
            Me.txtCd2.CdCheck()
            ' Defaults the in-use filter to on, so SetJoken limits exports to in-use accounts
            ' unless the user clears it.
            chkSiyoKbn.Checked = True
            Me.ActiveControl = txtCd1

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this form's type
            ' and the Load handler.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsgTtl = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If wMsgTtl <> "" Then
                MessageBox.Show(wMsgTtl, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M24_003_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' btnOK_Click ignores its arguments, so passing Nothing is enough to close the
                ' form on Escape.
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''      閉じるボタン押下処理 </summary>
    ''' <param name="sender">       のイベントハンドラ</param>
    ''' <param name="e">            イベント引数</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the shared search condition and copies the trimmed code range into it; SiyoKbn is
    ''' only assigned when the box is checked, so an unchecked box leaves whatever Initialize set.
    ''' Both writers call this right before GetKoza, so the export always uses the values on screen
    ''' at that moment.
    ''' </summary>
    Private Sub SetJoken()
        With MDL_M24_Main.m_clsKoza
            .m_Joken.Initialize()
            .m_Joken.KozaCd1 = txtCd1.Text.Trim
            .m_Joken.KozaCd2 = txtCd2.Text.Trim
            If chkSiyoKbn.Checked Then
                .m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the per-program template book named in m_ExcelTemplateNm from the Excel directory
    ''' through COM08_OpenFile.
    ''' </summary>
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs)
        COM08_OpenFile(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub


    ''' <summary>
    ''' Shared by both export buttons: a sender whose Name is "btnExcel" takes the Excel path and
    ''' any other control takes the text path, so renaming btnExcel would silently turn it into a
    ''' text export.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim wMsgTtl As String = ""
        Dim frmOut As MasterOutputForm = Nothing
        Try
            'テンプレートファイル存在チェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                wMsgTtl = "テンプレートファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Try
            End If

            '出力ファイル選択画面呼び出し 
            If CType(sender, Control).Name = "btnExcel" Then
                frmOut = New MasterOutputForm(MstDef.defMstOutListType.Excel, "口座")
            Else
                frmOut = New MasterOutputForm(MstDef.defMstOutListType.Text, "口座")
            End If

            'リスト出力項目の設定
            CreateKoumokuList(frmOut.m_List)

            ' On cancel the dialog is disposed here and set to Nothing, so the Nothing check in
            ' Finally does not dispose it twice.
            If frmOut.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                frmOut.Dispose()
                frmOut = Nothing
                Exit Try
            End If

            '既存ファイルは削除
            Try
                ' File.Delete does not throw when the file does not exist, so only a real failure
                ' such as a locked file reaches the Catch.
                System.IO.File.Delete(frmOut.m_FileName)
            Catch ex As Exception
                MessageBox.Show("既存ファイルの削除に失敗しました" & vbCrLf & ex.Message, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Exit Sub from inside the outer Try still runs its Finally, so frmOut is disposed
                ' on this path too.
                Exit Sub
            End Try

            If CType(sender, Control).Name = "btnExcel" Then
                ' The log records the code boxes as typed, untrimmed, while the query uses the
                ' trimmed values from SetJoken.
                FK01_WriteOpeLog("エクセル", "口座コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
                ' On a negative result the writer has already filled wMsgTtl through ByRef, and
                ' Finally shows it; no success message follows the Excel path because
                ' MakeExcel_Direct opens the saved file itself.
                If MakeExcel_Direct(frmOut.m_SelCol, frmOut.m_FileName, wMsgTtl) < 0 Then
                    Exit Try
                End If
            Else
                FK01_WriteOpeLog("テキスト", "口座コード: " & txtCd1.Text & " ～ : " & txtCd2.Text)
                If MakeTxt(frmOut.m_SelCol, frmOut.m_FileName, frmOut.m_ColTitle, frmOut.Delimiter, frmOut.m_Kakomi, wMsgTtl) < 0 Then
                    Exit Try
                End If
                ' Only the text path confirms completion with a message, and only after MakeTxt
                ' returned 0.
                MessageBox.Show("出力しました", "口座登録", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wMsgTtl = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If frmOut IsNot Nothing Then
                frmOut.Dispose()
                frmOut = Nothing
            End If
            If wMsgTtl <> "" Then
                MessageBox.Show(wMsgTtl, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the candidate column list from scratch; the order of Adds fixes the column order in
    ''' both outputs. JpnColNm is the header text and SqlColNm the field read from the GetKoza
    ''' result. wKomoku is reused for every entry and Initialize is called before each one is
    ''' filled.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim wKomoku = New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            .Clear()
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "口座コード"
            wKomoku.SqlColNm = "KOZA_CD"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "口座名"
            wKomoku.SqlColNm = "KOZA_NM"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "銀行コード"
            wKomoku.SqlColNm = "BANK_CD"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "支店コード"
            wKomoku.SqlColNm = "SITEN_CD"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            ' The writers match this column by its Japanese name to turn the stored code into
            ' text, so this label must stay identical in all three places.
            wKomoku.JpnColNm = "口座種別"
            wKomoku.SqlColNm = "KOZA_SYU"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "口座番号"
            wKomoku.SqlColNm = "KOZA_NO"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "銀行カナ名"
            wKomoku.SqlColNm = "BANK_KM"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "支店カナ名"
            wKomoku.SqlColNm = "SITEN_KM"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "口座カナ名義"
            wKomoku.SqlColNm = "KANAMEIGI"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            'コントロール情報
            If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "振込依頼人ｺｰﾄﾞ"
                wKomoku.SqlColNm = "FB_IRAI_CD"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
            End If
            If gunyFB_HIKI_NYUKIN_OPTION = FKDef.genmSiyoKbn.SiyoOn Then
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "委託者ｺｰﾄﾞ"
                wKomoku.SqlColNm = "ITAKU_CD"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "委託者名"
                wKomoku.SqlColNm = "ITAKU_NM"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "振替依頼ファイル名"
                wKomoku.SqlColNm = "HIKI_FILE_NM"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
            End If
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "弥生補助"
                wKomoku.SqlColNm = "YAYOI_HJO"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
            End If
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "奉行補助"
                wKomoku.SqlColNm = "BUGYO_HJO"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
            End If
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                Call wKomoku.Initialize()
                wKomoku.JpnColNm = "大蔵大臣補助"
                wKomoku.SqlColNm = "DAIJIN_HJO"
                wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                wKomoku.checked = False
                .Add(wKomoku)
            End If
            Call wKomoku.Initialize()
            ' Also matched by name in both writers to print text instead of the stored code.
            wKomoku.JpnColNm = "使用区分"
            wKomoku.SqlColNm = "SIYO_KBN"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "登録日時"
            wKomoku.SqlColNm = "TRK_YMD"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "更新日時"
            wKomoku.SqlColNm = "MNT_YMD"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "入力担当者コード"
            wKomoku.SqlColNm = "INPMAN"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "入力担当者名"
            wKomoku.SqlColNm = "TAN_NM"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            wKomoku.checked = False
            .Add(wKomoku)
            Call wKomoku.Initialize()
            wKomoku.JpnColNm = "更新回数"
            wKomoku.SqlColNm = "CNTER"
            wKomoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            wKomoku.checked = False
            .Add(wKomoku)
        End With
    End Sub

    ''' <summary>
    ''' Writes the fetched rows as one line per record in Shift_JIS, joining columns with PI_Kugiri
    ''' and wrapping text columns in PI_Kakomi. The result stays -255 on any error, on no data or on
    ''' cancel, and becomes 0 only after every row is written; PO_ErrMsg explains the non-zero
    ''' cases.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku),
                             ByRef PI_FileNm As String, ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String,
                             ByRef PO_ErrMsg As String) As Integer
        Dim wLine As String = ""
        Dim wDsData As DataSet = Nothing
        Dim wRtn As Integer
        Dim wRtn2 As Integer = -255
        Dim wRows As Integer
        Dim wCols As Integer

        Try
            PO_ErrMsg = ""
            ' Two progress stages: stage 0 covers the fetch and stage 1 counts written rows.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            '抽出Joken設定 
            SetJoken()

            '口座情報取得
            wDsData = New DataSet
            With MDL_M24_Main.m_clsKoza
                ' GetKoza fills PO_ErrMsg itself when it returns a negative value; a return of 15
                ' is treated below as no matching rows.
                wRtn = .GetKoza(wDsData, "", PO_ErrMsg)
            End With
            If wRtn < 0 Then
                Exit Try
            End If
            If wRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Append is False, so an existing file is overwritten; the Using block closes the
            ' writer even when Exit Try leaves early.
            Using wWriter As New System.IO.StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))
                If PI_ColTitle = True Then
                    ' The header row is joined with PI_Kugiri, the same as the data rows.
                    wLine = ""
                    For wCols = 0 To PI_OutList.Count - 1
                        If wCols <> 0 Then
                            wLine &= PI_Kugiri
                        End If
                        wLine &= PI_OutList(wCols).JpnColNm
                    Next
                    wWriter.WriteLine(wLine)
                End If

                With wDsData.Tables(0)
                    Dim wSqlNm As String
                    ' The bar maximum is the row count so that each CountUp(1) below advances one
                    ' record.
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    For wRows = 0 To .Rows.Count - 1
                        wLine = ""
                        For wCols = 0 To PI_OutList.Count - 1
                            If wCols <> 0 Then
                                wLine &= PI_Kugiri
                            End If
                            wSqlNm = PI_OutList(wCols).SqlColNm
                            ' Code columns are turned into fixed text: in-use 1 gives 使用する and any
                            ' other value 使用しない; account type 1 gives 普通 and any other value 当座. A
                            ' null in either field makes CInt throw, which ends the export through
                            ' the Catch.
                            Select Case PI_OutList(wCols).JpnColNm
                                Case "使用区分"
                                    If CInt(.Rows(wRows).Item(wSqlNm)) = 1 Then
                                        wLine &= "使用する"
                                    Else
                                        wLine &= "使用しない"
                                    End If
                                Case "口座種別"
                                    If CInt(.Rows(wRows).Item(wSqlNm)) = 1 Then
                                        wLine &= "普通"
                                    Else
                                        wLine &= "当座"
                                    End If
                                Case Else
                                    ' Numeric-style columns use their FormatStr, and a null is
                                    ' written as a formatted zero, so a null CNTER still produces
                                    ' a value rather than an empty field.
                                    If PI_OutList(wCols).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral Then
                                        If Not .Rows(wRows).IsNull(wSqlNm) Then
                                            wLine &= Format(.Rows(wRows).Item(wSqlNm), PI_OutList(wCols).FormatStr)
                                        Else 'ゼロを設定
                                            wLine &= Format(0, PI_OutList(wCols).FormatStr)
                                        End If
                                    Else
                                        ' Text columns are trimmed, CR LF pairs become spaces and
                                        ' the value is wrapped in PI_Kakomi; with a double quote
                                        ' as PI_Kakomi, "A" CR LF "B" is written as "A B" in
                                        ' quotes, and a null becomes two quotes with nothing
                                        ' between them.
                                        If Not .Rows(wRows).IsNull(wSqlNm) Then
                                            wLine &= PI_Kakomi &
                                                    Replace(Trim(.Rows(wRows).Item(wSqlNm)).Trim, vbCrLf, " ") & PI_Kakomi
                                        Else
                                            wLine &= PI_Kakomi & PI_Kakomi
                                        End If
                                    End If
                            End Select

                        Next
                        wWriter.WriteLine(wLine)
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        ' The cancel check runs after the row is written, so a cancelled export
                        ' leaves a partial file while still returning -255.
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    Next
                End With

            End Using

            ' Set to Nothing so the Finally block does not dispose it a second time.
            wDsData.Dispose()
            wDsData = Nothing
            wRtn2 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            If wDsData IsNot Nothing Then
                wDsData.Dispose()
                wDsData = Nothing
            End If
            ' Closing the progress form has its own Try so a failure there cannot replace the
            ' result or error already decided.
            Try
                '処理中画面を閉じる 
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        MakeTxt = wRtn2

    End Function


    ''' <summary>
    ''' Same fetch, progress and cancel flow as MakeTxt, but builds a one-sheet workbook with
    ''' EPPlus, saves it to PI_FileNm and opens it. Returns 0 only after saving and -255 otherwise,
    ''' with PO_ErrMsg explaining why.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim wDsData As DataSet = Nothing
        Dim wRtn As Integer
        Dim wRtn2 As Integer = -255
        Dim wRows As Integer         'ループカウンタ(行)
        Dim wCols As Integer         'ループカウンタ(列)
        Dim wExcelCol As Integer     'ループカウンタ(EXCELの列）
        Dim wWriteRow As Integer     'ExcelのWrite行
        Dim f As FileInfo = Nothing
        Dim ep As ExcelPackage = Nothing
        Dim epWs As ExcelWorksheet = Nothing
        Dim wSqlNm As String

        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            '抽出Joken設定 
            SetJoken()

            '口座情報取得
            wDsData = New DataSet
            With MDL_M24_Main.m_clsKoza
                wRtn = .GetKoza(wDsData, "", PO_ErrMsg)
            End With
            If wRtn < 0 Then
                Exit Try
            End If
            If wRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The file is deleted again here so ExcelPackage starts an empty package; a fresh
            ' FileInfo is made because the old one still reflects the deleted file.
            f = New FileInfo(PI_FileNm)
            If f.Exists Then
                f.Delete()
                f = New FileInfo(PI_FileNm)
            End If

            ep = New ExcelPackage(f)
            epWs = ep.Workbook.Worksheets.Add("Sheet1")
            '項目タイトル行の設定
            wWriteRow = 1
            ' Row 1 holds the headers, and each whole column gets the font and number format;
            ' columns without a numeric FormatStr get "@" so codes keep leading zeros as text.
            For wCols = 0 To PI_OutList.Count - 1
                '項目名
                epWs.Cells(wWriteRow, wCols + 1).Value = PI_OutList(wCols).JpnColNm
                epWs.Column(wCols + 1).Style.Font.Name = "Meiryo UI"
                If PI_OutList(wCols).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(wCols).FormatStr <> "" Then
                    epWs.Column(wCols + 1).Style.Numberformat.Format = PI_OutList(wCols).FormatStr
                Else
                    epWs.Column(wCols + 1).Style.Numberformat.Format = "@"
                End If

            Next

            ' Data starts on row 2, so record wRows lands on sheet row wRows + 2.
            wWriteRow += 1
            'データ部の設定
            For wRows = 0 To wDsData.Tables(0).Rows.Count - 1
                With wDsData.Tables(0).Rows(wRows)
                    For wCols = 0 To PI_OutList.Count - 1
                        wSqlNm = PI_OutList(wCols).SqlColNm
                        Select Case PI_OutList(wCols).JpnColNm
                            Case "口座種別"
                                ' Unlike MakeTxt, the text for these two codes comes from
                                ' GetValListNm with m_listKozaSyu and m_listSiyoKbn; CStr of a
                                ' null field throws and ends the export through the Catch.
                                epWs.Cells(wWriteRow, wCols + 1).Value = GetValListNm(m_listKozaSyu, CStr(.Item(wSqlNm)))
                            Case "使用区分"
                                epWs.Cells(wWriteRow, wCols + 1).Value = GetValListNm(m_listSiyoKbn, CStr(.Item(wSqlNm)))
                            Case Else
                                ' Only xlGeneral columns with a FormatStr are written as Decimal,
                                ' with null as 0; an xlGeneral column whose FormatStr is empty,
                                ' such as a name, takes the text branch and sits in an "@" column.
                                If PI_OutList(wCols).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And
                            PI_OutList(wCols).FormatStr <> "" Then
                                    If Not .IsNull(wSqlNm) Then
                                        epWs.Cells(wWriteRow, wCols + 1).Value = CDec(.Item(wSqlNm))
                                    Else
                                        epWs.Cells(wWriteRow, wCols + 1).Value = 0
                                    End If
                                Else
                                    If Not .IsNull(wSqlNm) Then
                                        ' Text cells are trimmed with CR LF replaced by a space,
                                        ' as in MakeTxt but without PI_Kakomi; a null becomes an
                                        ' empty string.
                                        epWs.Cells(wWriteRow, wCols + 1).Value = Replace(CStr(.Item(wSqlNm)).Trim, vbCrLf, " ")
                                    Else
                                        epWs.Cells(wWriteRow, wCols + 1).Value = ""
                                    End If
                                End If
                        End Select
                    Next
                End With
                wWriteRow += 1
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' Leaving here skips Save, and the old file was already deleted, so a cancelled
                ' Excel export leaves no file on disk.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            '列幅の調整
            epWs.Cells.AutoFitColumns()

            'Excelファイル保存
            ep.Save()
            ' Opening happens only after Save succeeds, which is why btnExcel_Click shows no
            ' completion message.
            COM08_OpenFile(PI_FileNm)

            wDsData.Dispose()
            wDsData = Nothing
            wRtn2 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If wDsData IsNot Nothing Then
                wDsData.Dispose()
                wDsData = Nothing
            End If
            ' Dispose runs on every path, including cancel and error, without saving the package.
            If ep IsNot Nothing Then
                ep.Dispose()
                ep = Nothing
            End If
            Try
                '処理中画面を閉じる 
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
        ' Stays -255 unless the save and open both completed.
        MakeExcel_Direct = wRtn2

    End Function

#End Region

End Class
