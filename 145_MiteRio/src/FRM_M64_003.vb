Option Strict Off
Option Explicit On

Imports System.IO

Public Class FRM_M64_003
    Private m_ExcelType As Type = Nothing       'Excelアプリケーションオブジェクト
    ''' <summary>
    ''' Maps each import item to its column in a tab-split line. Index 0 is the supplier code column
    ''' and holds 0. Indexes 1 to 7 follow the checkbox order in m_chkArr. A value of -1 means the
    ''' item is unchecked and is skipped by ErrCheck.
    ''' </summary>
    Private m_impIdx(7) As Integer
    ''' <summary>
    ''' Element 0 stays Nothing, so loops over this array start at 1. Elements 1 to 7 are filled in
    ''' Load, and their order must match the Case numbers in ErrCheck.
    ''' </summary>
    Private m_chkArr(7) As CheckBox
    ''' <summary>
    ''' Highest column index a line must have. It equals the number of checked items, because the
    ''' code occupies column 0.
    ''' </summary>
    Private m_maxIdx As Integer
    ''' <summary>
    ''' Form Load 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M64_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMSG As String = ""
        Dim strIniParam As String = ""
        Try
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, {"txtFilePath"}, True)

            'ファイルパスを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", strIniParam) = 0 And strIniParam <> "" Then
                txtFilePath.Text = strIniParam
            Else
                txtFilePath.Text = ""
            End If

            '２行目から取得するを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", strIniParam) = 0 And strIniParam = "1" Then
                chkFrom2.Checked = True
            Else
                chkFrom2.Checked = False
            End If

            'チェックボックス名と項目説明名
            lblKoumokuSetumei.Text = "【買掛残高日】yyyymmdd形式で指定してください" & vbCrLf
            ' The range shown here uses the same ±99999999999 bounds that ErrCheck enforces on the
            ' amount columns.
            lblKoumokuSetumei.Text += "【買掛残高】　" & CStr(-99999999999D) & "～" & CStr(99999999999D) & " の範囲で指定してください" & vbCrLf
            lblKoumokuSetumei.Text += "【未払残高】　" & CStr(-99999999999D) & "～" & CStr(99999999999D) & " の範囲で指定してください" & vbCrLf
            lblKoumokuSetumei.Text += "【前払残高日】yyyymmdd形式で指定してください" & vbCrLf
            lblKoumokuSetumei.Text += "【前払残高】　" & CStr(-99999999999D) & "～" & CStr(99999999999D) & " の範囲で指定してください" & vbCrLf
            lblKoumokuSetumei.Text += "【支払残高日】yyyymmdd形式で指定してください" & vbCrLf
            lblKoumokuSetumei.Text += "【支払残高】　" & CStr(-99999999999D) & "～" & CStr(99999999999D) & " の範囲で指定してください"

            ' Slot numbers matter: ErrCheck treats 1, 4 and 6 as dates and 2, 3, 5 and 7 as
            ' amounts. Reordering these lines without changing those Case lists would validate
            ' columns with the wrong rule.
            m_chkArr(1) = chkKaznYmd
            m_chkArr(2) = chkKaznKin
            m_chkArr(3) = chkMiznKin
            m_chkArr(4) = chkMaznYmd
            m_chkArr(5) = chkMaznKin
            m_chkArr(6) = chkShznYmd
            m_chkArr(7) = chkShznKin

        Catch ex As Exception
            ' Exceptions are not rethrown; the message and method name are kept in strMSG and
            ' shown once by the Finally block.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------
    '   フォームクロージング
    '----------------------------------------------------------------------------------------------------
    Private Sub FRM_M64_003_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'ファイルパスを設定
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "FilePath", txtFilePath.Text)
        '２行目から取得する
        If chkFrom2.Checked Then
            ' Runs on every close, including the Close() after a successful import. The path is
            ' saved even when blank, so a cleared box is restored as blank.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "From2", "0")
        End If

    End Sub
    '----------------------------------------------------------------------------------------------------
    '       フォーム ファンクションキー/ESCキー
    '----------------------------------------------------------------------------------------------------
    Private Sub FRM_M64_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and F5 call the button handlers directly with Nothing arguments, so those
        ' handlers must not use sender or e.
        Select Case e.KeyCode
            Case Keys.Escape    ' ESC :キャンセル
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Keys.F5       ' F5 :実行
                e.Handled = True
                Call btnOK_Click(Nothing, Nothing)
            Case Keys.Enter
                ' Enter is handled only in the path box. A blank path opens the browse dialog;
                ' otherwise focus moves to the header-skip checkbox.
                Select Case Me.ActiveControl.Name

                    Case "txtFilePath"
                        e.Handled = True
                        If Trim(txtFilePath.Text) = "" Then
                            Call btnSansyo_Click(Nothing, Nothing)
                        Else
                            Me.ActiveControl = chkFrom2
                        End If
                End Select

        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------
    '   ｷｬﾝｾﾙボタンClick時の処理
    '----------------------------------------------------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
    '----------------------------------------------------------------------------------------------------
    '   実行  ｸﾘｯｸ
    '----------------------------------------------------------------------------------------------------
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strMSG As String = ""
        Try
            ' The trimmed path is written back to the box, because ZanImport reads
            ' txtFilePath.Text itself.
            txtFilePath.Text = Trim(txtFilePath.Text)
            ' Any non-zero result is treated as a missing file; focus returns to the path box and
            ' nothing is imported.
            If Com05.Com05_CheckFileExist(txtFilePath.Text, False) <> 0 Then
                strMSG = "指定されたファイルがありません"
                Me.ActiveControl = txtFilePath
                Exit Try
            End If

            Dim iChecked As Integer = 0
            ' Starts at 1 because m_chkArr(0) is never set. At least one item must be checked,
            ' which also makes m_maxIdx at least 1.
            For i As Integer = 1 To m_chkArr.Length - 1
                If m_chkArr(i).Checked Then
                    iChecked += 1
                End If
            Next
            If iChecked = 0 Then
                strMSG = "１つ以上のインポートする項目をチェックONにしてください"
                Me.ActiveControl = m_chkArr(1)
                Exit Try
            End If

            ' The operation log is written before the import runs, so it is recorded even when the
            ' import later fails.
            Call FK01.FK01_WriteOpeLog("インポート", "")

            ' On a negative result, strMSG already holds ZanImport's message, which Finally shows
            ' while the form stays open. On success the form closes, but any text left in strMSG
            ' is still shown.
            If ZanImport(txtFilePath.Text, strMSG) < 0 Then
                Exit Try
            End If
            Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole file, validates every line through ErrCheck and, only if all lines pass,
    ''' calls MDL_M64_001.FncKousinZan. Returns 0 on success and -255 otherwise, with the reason in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function ZanImport(PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer
        Dim reader As StreamReader = Nothing
        Dim iCnt As Integer
        Dim sOneLine As String
        Dim strDatas() As String
        ' Stays -255 on every early exit and exception; it becomes 0 only after the success
        ' message.
        Dim iRet As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The progress form is held in a shared field, and the Finally block closes it on
            ' every path.
            m_frmSyori = New FRM_COM09_001(Me, True, {"インポート処理中"})
            m_frmSyori.SetBarValue(10000, 0, 0) 'バー制御


            ' Initialize runs before the seven flags are set, so the shared m_zanTrkSiji object
            ' records exactly which items this run imports.
            With m_clsSirsk.m_zanTrkSiji
                .Initialize()   '初期化
                .importST_KAZN_YMD = chkKaznYmd.Checked
                .importST_KAZN_KIN = chkKaznKin.Checked
                .importST_MIZN_KIN = chkMiznKin.Checked
                .importST_MAZN_YMD = chkMaznYmd.Checked
                .importST_MAZN_KIN = chkMaznKin.Checked
                .importST_SHZN_YMD = chkShznYmd.Checked
                .importST_SHZN_KIN = chkShznKin.Checked

                ' Example: with KaznYmd, KaznKin and ShznKin checked, m_impIdx becomes
                ' {0,1,2,-1,-1,-1,-1,3} and m_maxIdx becomes 3. Each line is then read as code,
                ' date, amount, amount.
                Dim I2 As Integer = 0
                m_impIdx(0) = I2
                For i As Integer = 1 To 7
                    If m_chkArr(i).Checked Then
                        I2 += 1
                        m_impIdx(i) = I2
                    Else
                        m_impIdx(i) = -1
                    End If
                Next
                m_maxIdx = I2
            End With

            ' Reads the file as Shift_JIS text.
            reader = New StreamReader(txtFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' The shared list is reused across imports and emptied first, so it holds only this
            ' file's rows.
            If m_updZanList IsNot Nothing Then
                m_updZanList.Clear()
            Else
                m_updZanList = New List(Of CLS_M42_Sirsk.gtypSihskZan)
            End If

            ' iCnt counts every physical line, including a skipped header, so error messages give
            ' the line number as it appears in the file.
            iCnt = 0
            Do Until reader.EndOfStream
                sOneLine = reader.ReadLine()
                iCnt += 1
                If iCnt = 1 And chkFrom2.Checked Then
                    Continue Do
                End If
                ' An empty line yields a single field and fails ErrCheck's column-count check,
                ' because m_maxIdx is at least 1.
                strDatas = Split(sOneLine, vbTab)

                '" があったら外す
                For i As Integer = 0 To strDatas.Length - 1
                    ' Only one leading and one trailing double quote are removed per field. For
                    ' example, "123" with quotes becomes 123, while quotes inside a field are
                    ' kept.
                    If strDatas(i).StartsWith("""") Then
                        strDatas(i) = strDatas(i).Substring(1)
                    End If
                    If strDatas(i).EndsWith("""") Then
                        strDatas(i) = strDatas(i).Substring(0, strDatas(i).Length - 1)
                    End If
                Next
                ' The first invalid line aborts the whole import before FncKousinZan is reached.
                ' The message is prefixed with that line's number.
                If ErrCheck(strDatas, PO_ErrMsg) < 0 Then
                    PO_ErrMsg = iCnt & "行目 " & PO_ErrMsg
                    Exit Try
                End If
                ' Adds the record that ErrCheck just filled in the shared m_usrOneData.
                m_updZanList.Add(m_usrOneData)
            Loop

            reader.Close()
            reader = Nothing

            ' Reached only after every line has passed ErrCheck and the reader is closed.
            Call MDL_M64_001.FncKousinZan(PO_ErrMsg)


            ' The count excludes a skipped header line.
            MessageBox.Show(m_updZanList.Count & "行　インポートしました", "支払先残高登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            iRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            ' Each cleanup step has its own Try, so a failure closing the reader cannot stop the
            ' progress form from closing.
            Try
                If reader IsNot Nothing Then
                    reader.Close()
                    reader = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRet
    End Function


    ''' <summary>
    ''' Validates one split line against m_impIdx and fills the shared m_usrOneData. Returns 0 on
    ''' success and -255 otherwise, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function ErrCheck(ByRef PI_OneLine() As String, ByRef PO_ErrMsg As String) As Integer
        Dim usrData As New List(Of CLS_M42_Sirsk.gtypSihskZan)

        Dim iCnt As Integer
        Dim iRet As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The last index must reach m_maxIdx. Example: with three items checked, m_maxIdx is
            ' 3, so at least four fields are needed.
            If PI_OneLine.Length - 1 < m_maxIdx Then
                PO_ErrMsg = "項目数が足りません" & vbCrLf & "支払先コードとチェックONにした項目の値をタブ区切りで指定してください"
                Exit Try
            End If

            'データ設定
            Dim strData As String
            ' The shared record is reset before each line, and only checked items are written into
            ' it.
            m_usrOneData.Initialize()

            ' m_impIdx(0) is always 0, so the supplier code is processed first. A failed code
            ' lookup stops the check before any value is read.
            For i As Integer = 0 To m_impIdx.Length - 1
                If m_impIdx(i) <> -1 Then
                    strData = Trim(PI_OneLine(m_impIdx(i)))
                    Select Case i
                        Case 0  '支払先コード
                            ' The code is passed as both bounds of the lookup. A negative result
                            ' means the lookup already set PO_ErrMsg; a result of 15 is treated as
                            ' an unregistered code.
                            iCnt = m_clsSirsk.GetSihskZan(strData.Trim, strData.Trim, CLS_M42_Sirsk.enmSirskType.All, PO_ErrMsg)
                            If iCnt < 0 Then Exit Try
                            If iCnt = 15 Then
                                'データが無いならエラー
                                PO_ErrMsg = "支払先コード["
                                PO_ErrMsg += strData.Trim
                                PO_ErrMsg += "]が未登録です"
                                Exit Try
                            End If

                            m_usrOneData.CD = strData.Trim
                        Case 1, 4, 6    '買掛残高日, '前払残高日, 支払残高日
                            ' A blank date skips validation but still goes through Com06_DDto99. A
                            ' non-blank value must pass IsDate after Com06_DayFmt formats it.
                            If strData <> "" Then
                                If Not IsDate(Com06.Com06_DayFmt(strData)) Then
                                    Select Case i
                                        Case 1
                                            PO_ErrMsg = "買掛残高日が日付として正しくありません"
                                        Case 4
                                            PO_ErrMsg = "前払残高日が日付として正しくありません"
                                        Case 6
                                            PO_ErrMsg = "支払残高日が日付として正しくありません"
                                    End Select
                                    Exit Try
                                End If
                            End If
                            Select Case i
                                Case 1
                                    m_usrOneData.ST_KAZN_YMD = Com06.Com06_DDto99(strData.Trim)
                                Case 4
                                    m_usrOneData.ST_MAZN_YMD = Com06.Com06_DDto99(strData.Trim)
                                Case 6
                                    m_usrOneData.ST_SHZN_YMD = Com06.Com06_DDto99(strData.Trim)
                            End Select
                        Case 2, 3, 5, 7         '買掛残高, 未払残高, 前払残高, 支払残高
                            ' A blank amount is stored as 0, not rejected.
                            If strData.Trim = "" Then
                                strData = "0"
                            End If

                            If Not IsNumeric(strData) Then
                                Select Case i
                                    Case 2     '買掛残高
                                        PO_ErrMsg = "買掛残高が数値ではありません"
                                    Case 3     '未払残高
                                        PO_ErrMsg = "未払残高が数値ではありません"
                                    Case 5     '前払残高
                                        PO_ErrMsg = "前払残高が数値ではありません"
                                    Case 7     '支払残高
                                        PO_ErrMsg = "支払残高が数値ではありません"
                                End Select
                                Exit Try
                            End If
                            ' The bounds are inclusive: -99999999999 is accepted and 100000000000
                            ' is rejected.
                            If CDec(strData) > 99999999999D OrElse
                               CDec(strData) < -99999999999D Then
                                Select Case i
                                    Case 2     '買掛残高
                                        PO_ErrMsg = "買掛残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                                    Case 3     '未払残高
                                        PO_ErrMsg = "未払残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                                    Case 5     '前払残高
                                        PO_ErrMsg = "前払残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                                    Case 7     '支払残高
                                        PO_ErrMsg = "支払残高が " & (-99999999999D).ToString("#,##0") & "～ " & (99999999999D).ToString("#,##0") & " の範囲外です"
                                End Select
                                Exit Try
                            End If
                            Select Case i
                                Case 2
                                    m_usrOneData.ST_KAZN_KIN = CDec(strData.Trim)
                                Case 3
                                    m_usrOneData.ST_MIZN_KIN = CDec(strData.Trim)
                                Case 5
                                    m_usrOneData.ST_MAZN_KIN = CDec(strData.Trim)
                                Case 7
                                    m_usrOneData.ST_SHZN_KIN = CDec(strData.Trim)
                            End Select
                    End Select
                End If
            Next
            iRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try
        Return iRet
    End Function

    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click

        Dim strFolder As String = ""
        Dim strFile As String = ""

        ' The current path is split so that the dialog reopens on the previous file and folder.
        ' With no folder, it falls back to gstrMyTmpDirNm.
        Call Com05.Com05_PathSeparate(Trim(txtFilePath.Text), strFolder, strFile)
        '前回のファイル名をセット
        ofd.FileName = strFile

        '前回のフォルダをセット
        If strFolder <> "" Then
            ofd.InitialDirectory = strFolder
        Else
            ofd.InitialDirectory = gstrMyTmpDirNm
        End If

        '[ファイルの種類]に表示される選択肢を指定する
        '指定しないとすべてのファイルが表示される
        ofd.Filter =
            "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        '[ファイルの種類]ではじめに選択されるものを指定する
        ofd.FilterIndex = 1
        'タイトルを設定する
        ofd.Title = "インポートファイルを選択してください"
        'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
        ofd.RestoreDirectory = True


        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイル名を表示する
            txtFilePath.Text = ofd.FileName
        End If


    End Sub

    ''' <summary>
    ''' Preset that checks only the two accounts-payable items (date and amount) and clears the
    ''' other five. The unpaid-balance item is not included.
    ''' </summary>
    Private Sub btnKaikake_Click(sender As Object, e As EventArgs) Handles btnKaikake.Click
        chkKaznYmd.Checked = True
        chkKaznKin.Checked = True
        chkMiznKin.Checked = False
        chkMaznYmd.Checked = False
        chkMaznKin.Checked = False
        chkShznYmd.Checked = False
        chkShznKin.Checked = False
    End Sub

    ''' <summary>
    ''' Preset that checks only the payment-balance date and amount and clears the other five.
    ''' </summary>
    Private Sub btnSiharai_Click(sender As Object, e As EventArgs) Handles btnSiharai.Click
        chkKaznYmd.Checked = False
        chkKaznKin.Checked = False
        chkMiznKin.Checked = False
        chkMaznYmd.Checked = False
        chkMaznKin.Checked = False
        chkShznYmd.Checked = True
        chkShznKin.Checked = True
    End Sub
End Class
