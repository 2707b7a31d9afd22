' Builds the CSV layouts for delivery slips and invoices, and runs the delivery-slip export. Each
' layout is assembled by AddItemList. It finds each field name in m_itemOption and appends a copy
' with its header text to a csvFormat, which goes into m_fmtList. When output is pressed,
' OKSyori_Output gets a save path and remembers it in an ini file, then hands off to the invoice
' or delivery routine. The delivery routine always runs three steps in order: query the rows for
' the DATA_NO values in SourceTable, add per-slip totals and derived columns, then write the file.
' The functions report 0 on success and -255 on failure, with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors


Partial Public Class CsvExportForm
    Inherits Form


    ' 出力対象（請求書・納品書）

    ' フォーマット定義

    ' 画面のグリッドにセットしていた抽出データ（戻るボタンで画面に戻す場合に使用）

    ''' <summary>
    ''' フォーマット定義：納品書：ふくろう標準
    ''' </summary>
    Public Function GetFmt_Default_Nouhin(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so that any early exit or caught exception reports failure; only the
        ' final step sets 0.
        GetFmt_Default_Nouhin = -255

        Try
            Dim fmt As New csvFormat
            fmt.Initialize()
            fmt.formatNm = "ふくろう標準"

            ' Each lookup uses the DeliveryField name as the key into m_itemOption. If a name is
            ' not there, AddItemList throws, the Catch below fills PO_ErrMsg, and the layout is
            ' never added to m_fmtList.
            AddItemList("対象日付", DeliveryField.UriHd_DenYmd.ToString, "", fmt)
            AddItemList("伝票No", DeliveryField.UriHd_DenNo.ToString, "", fmt)
            AddItemList("得意先コード", DeliveryField.UriHd_TokskCd.ToString, "", fmt)
            AddItemList("得意先名", DeliveryField.UriHd_TokskNm1_UriHd_TokskNm2.ToString, "", fmt)
            AddItemList("税抜金額", DeliveryField.SumDen_Zeioff.ToString, "", fmt)
            AddItemList("消費税", DeliveryField.SumDen_Zei.ToString, "", fmt)
            AddItemList("合計金額", DeliveryField.SumDen_ZeiKomi.ToString, "", fmt)
            AddItemList("支払期日", DeliveryField.Seq_KaisyuYmd.ToString, "", fmt)
            ' 明細日付 reuses UriHd_DenYmd, the same source as 対象日付, so both columns carry the slip
            ' date.
            AddItemList("明細日付", DeliveryField.UriHd_DenYmd.ToString, "", fmt)
            AddItemList("商品名", DeliveryField.UriBd_HinNm.ToString, "", fmt)
            AddItemList("数量", DeliveryField.UriBd_Sur.ToString, "", fmt)
            AddItemList("単価", DeliveryField.UriBd_Tanka.ToString, "", fmt)
            AddItemList("金額", DeliveryField.UriBd_ZeiKomi.ToString, "", fmt)
            AddItemList("備考", DeliveryField.UriBd_Bikou.ToString, "", fmt)
            AddItemList("税抜金額(8%)", DeliveryField.SumDen_Zeioff_8kei.ToString, "", fmt)
            AddItemList("税抜金額(10%)", DeliveryField.SumDen_Zeioff_10.ToString, "", fmt)
            AddItemList("消費税(8%)", DeliveryField.SumDen_Zei_8kei.ToString, "", fmt)
            AddItemList("消費税(10%)", DeliveryField.SumDen_Zei_10.ToString, "", fmt)
            AddItemList("税率", DeliveryField.UriBd_Zeirit.ToString, "", fmt)

            ' Reached only after all nineteen items resolved, so m_fmtList never receives a
            ' half-built layout.
            m_fmtList.Add(fmt)

            GetFmt_Default_Nouhin = 0

        Catch ex As Exception
            ' A StackTrace built from a new StackFrame holds the current frame, so the message
            ' ends with this class and method name.
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' フォーマット定義：請求書：ふくろう標準
    ''' </summary>
    Public Function GetFmt_Default_Seiqsyo(ByRef PO_ErrMsg As String) As Integer

        ' Same pattern as the delivery layout, but the field names come from enmFld_Seq and the
        ' header texts differ in places (帳票No, 顧客コード, 顧客名).
        GetFmt_Default_Seiqsyo = -255

        Try
            Dim fmt As New csvFormat
            fmt.Initialize()
            fmt.formatNm = "ふくろう標準"

            AddItemList("対象日付", enmFld_Seq.SimeYmd.ToString, "", fmt)
            AddItemList("帳票No", enmFld_Seq.SimeYmd_SeqskCd.ToString, "", fmt)
            AddItemList("顧客コード", enmFld_Seq.Seq_TokskCd.ToString, "", fmt)
            AddItemList("顧客名", enmFld_Seq.Seq_TokskNm1_Seq_TokskNm2.ToString, "", fmt)
            AddItemList("税抜金額", enmFld_Seq.SumSeq_KonUriZeioff.ToString, "", fmt)
            AddItemList("消費税", enmFld_Seq.SumSeq_KonUriZei.ToString, "", fmt)
            AddItemList("合計金額", enmFld_Seq.SumSeq_KonUriZeikomi.ToString, "", fmt)
            AddItemList("支払期日", enmFld_Seq.Seq_KaisyuYmd.ToString, "", fmt)
            AddItemList("明細日付", enmFld_Seq.UriHd_DenYmd.ToString, "", fmt)
            AddItemList("商品名", enmFld_Seq.UriBd_HinNm.ToString, "", fmt)
            AddItemList("数量", enmFld_Seq.UriBd_Sur.ToString, "", fmt)
            AddItemList("単価", enmFld_Seq.UriBd_Tanka.ToString, "", fmt)
            AddItemList("金額", enmFld_Seq.UriBd_ZeiKomi.ToString, "", fmt)
            AddItemList("備考", enmFld_Seq.UriBd_Bikou.ToString, "", fmt)
            AddItemList("税抜金額(8%)", enmFld_Seq.SumSeq_Zeioff_8kei.ToString, "", fmt)
            AddItemList("税抜金額(10%)", enmFld_Seq.SumSeq_Zeioff_10.ToString, "", fmt)
            AddItemList("消費税(8%)", enmFld_Seq.SumSeq_Zei_8kei.ToString, "", fmt)
            AddItemList("消費税(10%)", enmFld_Seq.SumSeq_Zei_10.ToString, "", fmt)
            AddItemList("税率", enmFld_Seq.UriBd_Zeirit.ToString, "", fmt)

            m_fmtList.Add(fmt)

            GetFmt_Default_Seiqsyo = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>フォーマット定義のアイテムを追加</summary>
    ''' <param name="PI_koumokuNm">カラムヘッダーに出力する項目名</param>
    ''' <param name="PI_fldEnmNm">アイテムを識別するコード</param>
    ''' <param name="PI_koteiMoji">固定する場合、その文字</param>
    ''' <param name="PO_fmt">アイテムリストに登録する対象</param>
    Private Sub AddItemList(ByVal PI_koumokuNm As String, ByVal PI_fldEnmNm As String, ByVal PI_koteiMoji As String, ByRef PO_fmt As csvFormat)

        ' Copied into a local so the query below compares against a plain string.
        Dim chk_fldEnmNm As String = PI_fldEnmNm
        Dim itm As New csvItem
        Dim zyoken = From x As csvItem In m_itemOption _
                     Where x.fldEnmNm = chk_fldEnmNm
        ' Indexing the query takes its first element, or the type's default when nothing matches.
        ' An option whose fldEnmNm is empty routes to the ApplicationException naming the
        ' requested field.
        If zyoken(0).fldEnmNm <> "" Then
            itm = zyoken(0)
        Else
            Throw New ApplicationException("選択項目に用意されていない値が指定されました(" + chk_fldEnmNm + ")")
        End If
        ' The header text and fixed text passed in replace the option's own, so the same option
        ' can appear under different headers in different layouts.
        itm.koumokuNm = PI_koumokuNm
        itm.koteiMoji = PI_koteiMoji

        ' Items are appended, so the order of the AddItemList calls is the order of itemList.
        PO_fmt.itemList.Add(itm)

    End Sub

    ''' <summary>「出力」が押された後の処理</summary>
    Private Function OKSyori_Output(ByRef PO_ErrMsg As String) As Integer
        OKSyori_Output = -255

        Try

            PO_ErrMsg = ""

            ' Stops before any dialog is shown when there is nothing to export; the message is
            ' returned with -255.
            If SourceTable Is Nothing OrElse SourceTable.Rows.Count = 0 Then
                PO_ErrMsg = "出力対象のデータがありません"
                Exit Function
            End If

            Dim filePath As String

            Dim sfd As New SaveFileDialog()

            Select Case m_targetData
                Case genmFK31_target.Seiqsyo
                    ' Invoice names embed the closing date, converted by Com06_99toDD, plus a
                    ' yyyyMMdd_HHmm timestamp. InvariantInfo keeps the timestamp independent of
                    ' the user's culture settings.
                    sfd.FileName = "請求書データ_" & Com06_99toDD(m_FK31_SimeYmd) & "_" & Now.ToString("yyyyMMdd_HHmm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".csv"
                Case Else
                    sfd.FileName = "納品書データ_" & Now.ToString("yyyyMMdd_HHmm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".csv"
            End Select

            '初期表示するディレクトリを指定する（デスクトップ）
            sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

            '保存前に前回実行時と同じフォルダを表示するようにするため
            Dim work As String = ""
            ' The ini key includes m_targetData, so invoices and delivery slips each remember
            ' their own last save path.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "filePath_CSV_" & m_targetData.ToString, work)
            If work.Trim <> "" Then
                Try
                    ' A remembered path replaces both the default name and the desktop folder. If
                    ' splitting it throws, the defaults set above stay.
                    sfd.FileName = FileIO.FileSystem.GetName(work.Trim)
                    sfd.InitialDirectory = FileIO.FileSystem.GetParentPath(work.Trim)
                Catch ex As Exception
                    ' 指定されたフォルダが存在しなかった場合はスルーしておく
                End Try
            End If

            'タイトルを設定する
            sfd.Title = "保存先のファイルを指定してください"
            'ダイアログを表示する
            If sfd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                ' On cancel the function returns -255 with PO_ErrMsg still empty.
                Exit Function
            End If

            '今回選択したフォルダを保持する＝つまり、次回起動時のデフォルトを設定する
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "filePath_CSV_" & m_targetData.ToString, sfd.FileName)
            ' The chosen path is written to the ini before the export runs, so it becomes the next
            ' default even if the export then fails.
            filePath = sfd.FileName

            ' Runs before either output routine; a negative result stops the export with the
            ' message it set.
            If Read_M23_KAISYU(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' データをCSVファイルに出力する
            Select Case m_targetData
                Case genmFK31_target.Seiqsyo
                    If OutputMain_Seiqsyo(filePath, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                Case Else
                    If OutputMain_Nouhin(filePath, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
            End Select

            ' The box title is "納品書" for both targets.
            System.Windows.Forms.MessageBox.Show("出力しました", "納品書", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

            '終了処理
            OKSyori_Output = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>納品書のメイン処理</summary>
    ''' <param name="PI_FilePath">作成するファイルのフルパス</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常(終了) , -255:エラー</returns>
    Private Function OutputMain_Nouhin(
            ByVal PI_FilePath As String,
            ByRef PO_ErrMsg As String) As Integer

        ' The DataSet is declared outside the Try so it is shared by the three steps below.
        OutputMain_Nouhin = -255

        Dim ds As New DataSet

        Try

            PO_ErrMsg = ""

            Dim format_Nouhin As New csvFormat
            format_Nouhin.Initialize()

            ' The layout actually used comes from the format chosen in cboFormat, not from
            ' m_fmtList directly; an unknown selection ends here with -255.
            If SetFormat_fromGamen(cboFormat.SelectedItem.Text, format_Nouhin, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Any leftover progress form is closed before a new one is created, so only one is
            ' open at a time.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            ' The progress form lists two stages, and CountUp(0) is called after each step to
            ' advance it.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(2, 0, 0)

            ' データ取得
            If Nouhin_GetData_forCsv(format_Nouhin, ds, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(0)

            ' データ加工
            If Nouhin_KakouData(format_Nouhin, ds, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(0)

            ' Only reached when both earlier steps succeeded, because each failure jumps past it
            ' with Exit Try.
            If Nouhin_MakeCSVFile(format_Nouhin, ds, PI_FilePath, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            OutputMain_Nouhin = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            ' Runs on success, failure and exception alike. It brings this form back to the front
            ' and disposes of the progress form.
            If m_frmSyori IsNot Nothing Then
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds one SELECT from fixed columns plus every item's selectSQL, restricted to the DATA_NO
    ''' values in SourceTable. The result is filled into PO_ds as table "nouhinMei", which
    ''' Nouhin_KakouData expects by that name.
    ''' </summary>
    Private Function Nouhin_GetData_forCsv(
                    ByRef PI_format As csvFormat,
                    ByRef PO_ds As DataSet,
                    ByRef PO_ErrMsg As String) As Integer

        Nouhin_GetData_forCsv = -255

        Dim sql As New StringBuilder
        Dim sqlListSelect As New List(Of String)

        Try

            PO_ErrMsg = ""

            ' 項目定義からSELECT項目を作成する
            Call Add_SqlSelectList("UH.DEN_NO", sqlListSelect)
            ' These fixed columns feed Nouhin_KakouData. DEN_NO drives the slip break, TAX_PROC_FL
            ' picks the amount rule, the MEI_* aliases are the names used in Compute, and SIME_YMD
            ' with KAISYU_CD1 give the due date.
            Call Add_SqlSelectList("UH.DATA_NO", sqlListSelect)
            Call Add_SqlSelectList("UH.TAX_PROC_FL AS TAX_PROC_FL", sqlListSelect)
            ' 明細レベルはSELECTで取得
            Call Add_SqlSelectList("UB.LINE_NO", sqlListSelect)
            Call Add_SqlSelectList("UB.DENKU_CD", sqlListSelect)
            Call Add_SqlSelectList("UB.KAZEI_CD", sqlListSelect)
            Call Add_SqlSelectList("UB.ZEIRIT AS MEI_ZEIRIT", sqlListSelect)
            Call Add_SqlSelectList("UB.ZEIOFF AS MEI_ZEIOFF", sqlListSelect)
            Call Add_SqlSelectList("UB.IKKATUZEI AS MEI_IKKATUZEI", sqlListSelect)
            Call Add_SqlSelectList("UB.KIN AS MEI_KIN", sqlListSelect)
            Call Add_SqlSelectList("UH.SIME_YMD", sqlListSelect)
            ' 支払期日を求める為に取得
            Call Add_SqlSelectList("SEQ.KAISYU_CD1", sqlListSelect)

            ' それ以外。各アイテム定義にSELECT文を持たせてある
            For j As Integer = 0 To PI_format.itemList.Count - 1
                Dim itm As csvItem
                itm = PI_format.itemList(j)
                ' Duplicates are dropped only on exact text, so two items sharing an expression
                ' add it once. The same column with a different alias would be added twice.
                For i As Integer = 0 To itm.selectSQL.Count - 1
                    Call Add_SqlSelectList(itm.selectSQL(i), sqlListSelect)
                Next
            Next

            sql.Length = 0

            ' SELECT
            sql.AppendLine("SELECT ")
            sql.AppendLine("UH.DATA_NO ")

            For i As Integer = 0 To sqlListSelect.Count - 1
                sql.AppendLine(", " & sqlListSelect(i))
            Next

            ' Doubling single quotes lets the company code sit inside the quoted SQL literals
            ' below without ending the literal.
            Dim kaiCd As String = Replace(gstrKaiCd, "'", "''")

            ' FROM
            sql.AppendLine("FROM ")
            sql.AppendLine(" D11_URI_HD AS UH ")
            ' M32_TOKSK is joined twice: TOK through the customer code and SEQ through the billing
            ' code. M29_TANTO is joined three times, once for each of the slip, customer and
            ' billing staff codes.
            sql.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TOK ON TOK.TOKSK_CD = UH.TOKSK_CD AND TOK.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS SEQ ON SEQ.TOKSK_CD = UH.SEQSK_CD AND SEQ.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS UH_TAN ON UH_TAN.TAN_CD = UH.TAN_CD AND UH_TAN.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TAN ON TOK_TAN.TAN_CD = TOK.EIG_TNT_CD AND TOK_TAN.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS SEQ_TAN ON SEQ_TAN.TAN_CD = SEQ.EIG_TNT_CD AND SEQ_TAN.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS UB_KAZ ON UB_KAZ.KAZEI = UB.KAZEI_CD ")

            ' WHERE
            sql.AppendLine("WHERE ")
            ' This condition is on the detail table, so header rows with no matching detail get a
            ' NULL DENKU_CD and are filtered out along with code 591.
            sql.AppendLine(" UB.DENKU_CD <> 591 AND ")

            ' 画面で抽出したデータのDATA_NOを列挙する
            Dim strTxt As String
            strTxt = ""
            ' Joins the source DATA_NO values with commas; rows 5, 7 and 9 give "5,7,9". The
            ' values go in unquoted. OKSyori_Output has already ensured there is at least one row.
            For brw As Integer = 0 To SourceTable.Rows.Count - 1
                If brw = 0 Then
                    strTxt = CStr(SourceTable.Rows(brw).Item("DATA_NO"))
                Else
                    strTxt = strTxt & "," & CStr(SourceTable.Rows(brw).Item("DATA_NO"))
                End If
            Next

            sql.AppendLine(" (UH.DATA_NO IN (" & strTxt & ")) AND  ")
            sql.AppendLine(" UH.KAISYA_CD = '" & kaiCd & "' ")
            sql.AppendLine(" ORDER BY ")
            ' Sorting keeps each slip's lines together, which the break test in Nouhin_KakouData
            ' relies on.
            sql.AppendLine(" UH.DEN_YMD ASC, UH.DATA_NO ASC, UB.LINE_NO ASC ")

            ' A negative result from ExecuteAdapter is turned into a fixed message, and the
            ' function returns -255.
            If FK01.gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "nouhinMei") < 0 Then
                PO_ErrMsg = "出力用データの読み込みに失敗しました（納品書）"
                Exit Function
            End If

            Nouhin_GetData_forCsv = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>SELECT句のリストにて未登録の場合追加する</summary>
    ''' <param name="PI_selSQL">追加する対象</param>
    ''' <param name="PO_sqlList">追加先</param>
    Private Sub Add_SqlSelectList(ByVal PI_selSQL As String, ByRef PO_sqlList As List(Of String))

        Dim selSQL As String = PI_selSQL
        ' 未登録の場合に処理
        Dim zyoken = From x As String In PO_sqlList Where x = selSQL
        ' When nothing matches, zyoken(0) is Nothing, which VB treats as equal to "", so the entry
        ' is added. A match returns the same non-empty text, so nothing is added. For example,
        ' "UB.LINE_NO" passed twice is stored once.
        If zyoken(0) = "" Then PO_sqlList.Add(selSQL)

    End Sub

    Private Function Nouhin_KakouData(
                    ByRef PI_format As csvFormat,
                    ByRef PO_ds As DataSet,
                    ByRef PO_ErrMsg As String) As Integer

        ' Adds per-slip totals, a slip sequence number, the due date and a tax-included line
        ' amount to every row of "nouhinMei", in place.
        Nouhin_KakouData = -255

        ' 伝票番号が変わる時にだけ求めればよい値
        Dim dc_ZeioffTtl As Decimal
        ' These totals are computed once per slip at the break and then copied onto every row of
        ' that slip.
        Dim dc_ZeiTtl As Decimal
        Dim dc_ZeioffTtl10 As Decimal
        Dim dc_ZeiTtl10 As Decimal
        Dim dc_ZeioffTtl8_ku As Decimal
        Dim dc_ZeiTtl8_ku As Decimal
        Dim dc_ZeioffTtl0 As Decimal

        ' 伝票が変わるときに加算する連番
        Dim decenbanNum As Integer = 0

        Dim str_KaisyuYmd As String = ""

        Try

            PO_ErrMsg = ""

            Dim dt As DataTable = PO_ds.Tables("nouhinMei")

            ' データの加工 行単位でのデータ追加

            ' テーブルに列を追加
            dt.Columns.Add(DeliveryField.Renban_Den.ToString, Type.GetType("System.Decimal"))

            ' New columns are added to the fetched table itself, so Nouhin_MakeCSVFile reads them
            ' from the same DataSet.
            dt.Columns.Add("KAISYU_YMD", Type.GetType("System.String"))
            dt.Columns.Add(DeliveryField.SumDen_Zeioff.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zei.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_ZeiKomi.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zeioff_10.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zei_10.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zeioff_8kei.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zei_8kei.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.SumDen_Zeioff_0.ToString, Type.GetType("System.Decimal"))
            dt.Columns.Add(DeliveryField.UriBd_ZeiKomi.ToString, Type.GetType("System.Decimal"))

            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow
                dr = dt.Rows(i)

                ' 最初の行、または前の行と伝票番号が違う場合に（＝ブレーク）
                If i = 0 OrElse CInt(dt.Rows(i - 1).Item("DEN_NO")) <> CInt(dt.Rows(i).Item("DEN_NO")) Then

                    Dim chk_DenNo As Integer
                    chk_DenNo = CInt(dt.Rows(i).Item("DEN_NO"))

                    ' 連番を加算する
                    decenbanNum = decenbanNum + 1

                    ' 伝票単位の集計値を求める

                    ' 税抜金額の合計
                    Dim tmpObj As Object
                    ' Compute sums over every row of the table with this DEN_NO, not just the rows
                    ' seen so far. Example slip: 1000 at 10% with tax 100, and 500 at 8% A3 with
                    ' tax 40. That gives 1500 before tax, 140 tax, 1000/100 at 10%, 500/40
                    ' reduced, 0 at zero rate, and 1640 in total.
                    tmpObj = CDec(dt.Compute("SUM(MEI_ZEIOFF)", "DEN_NO = " & CStr(chk_DenNo)))
                    dc_ZeioffTtl = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 消費税の合計
                    tmpObj = dt.Compute("SUM(MEI_IKKATUZEI)", "DEN_NO = " & CStr(chk_DenNo))
                    dc_ZeiTtl = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 税抜金額 税率10%
                    tmpObj = dt.Compute("SUM(MEI_ZEIOFF)", "DEN_NO = " & CStr(chk_DenNo) & " AND MEI_ZEIRIT = 10")
                    dc_ZeioffTtl10 = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 消費税 税率10%
                    tmpObj = dt.Compute("SUM(MEI_IKKATUZEI)", "DEN_NO = " & CStr(chk_DenNo) & " AND MEI_ZEIRIT = 10")
                    dc_ZeiTtl10 = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 税抜金額 軽減税率8%
                    tmpObj = dt.Compute("SUM(MEI_ZEIOFF)", "DEN_NO = " & CStr(chk_DenNo) & " AND MEI_ZEIRIT = 8 AND KAZEI_CD = 'A3'")
                    ' Counts as reduced-rate only when the rate is 8 and KAZEI_CD is 'A3'. Other
                    ' 8% lines appear in the overall totals but in neither rate column.
                    dc_ZeioffTtl8_ku = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 消費税 軽減税率8%
                    tmpObj = dt.Compute("SUM(MEI_IKKATUZEI)", "DEN_NO = " & CStr(chk_DenNo) & " AND MEI_ZEIRIT = 8 AND KAZEI_CD = 'A3'")
                    dc_ZeiTtl8_ku = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 税抜金額 税率0%
                    tmpObj = dt.Compute("SUM(MEI_ZEIOFF)", "DEN_NO = " & CStr(chk_DenNo) & " AND MEI_ZEIRIT = 0")
                    dc_ZeioffTtl0 = If(IsDBNull(tmpObj), 0, CDec(tmpObj))

                    ' 支払期日を求める
                    str_KaisyuYmd = CalcKaisyuYmd(CStr(dr("SIME_YMD")).Trim, CStr(dr("KAISYU_CD1")).Trim)

                End If

                dr.Item(DeliveryField.Renban_Den.ToString) = decenbanNum
                ' Overwrites SIME_YMD in place with the Com06_99toDD form of its current value.
                dr("SIME_YMD") = Com06_99toDD(CStr(dt.Rows(i).Item("SIME_YMD")))
                dr("KAISYU_YMD") = str_KaisyuYmd                      ' 回収日付

                ' 伝票単位の集計値
                dr.Item(DeliveryField.SumDen_Zeioff.ToString) = dc_ZeioffTtl
                dr.Item(DeliveryField.SumDen_Zei.ToString) = dc_ZeiTtl
                ' The slip's tax-included total is simply before-tax plus tax, e.g. 1500 + 140 =
                ' 1640.
                dr.Item(DeliveryField.SumDen_ZeiKomi.ToString) = dc_ZeioffTtl + dc_ZeiTtl
                dr.Item(DeliveryField.SumDen_Zeioff_10.ToString) = dc_ZeioffTtl10
                dr.Item(DeliveryField.SumDen_Zei_10.ToString) = dc_ZeiTtl10

                dr.Item(DeliveryField.SumDen_Zeioff_8kei.ToString) = dc_ZeioffTtl8_ku
                dr.Item(DeliveryField.SumDen_Zei_8kei.ToString) = dc_ZeiTtl8_ku

                dr.Item(DeliveryField.SumDen_Zeioff_0.ToString) = dc_ZeioffTtl0

                ' 税処理区分が2の場合は明細金額をそのまま使用する
                If CInt(dr("TAX_PROC_FL")) = 2 Then
                    dr.Item(DeliveryField.UriBd_ZeiKomi.ToString) = dr("MEI_KIN")
                Else
                    dr.Item(DeliveryField.UriBd_ZeiKomi.ToString) = CDec(dr("MEI_ZEIOFF")) + CDec(dr("MEI_IKKATUZEI"))
                End If

            Next

            Nouhin_KakouData = 0

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try

    End Function

End Class
