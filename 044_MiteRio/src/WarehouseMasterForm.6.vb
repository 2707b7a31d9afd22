' Holds the warehouse master form's event handlers and helper routines. The search-method radio
' buttons set up the search box. Edit events switch the form into edited mode while it is in 修正
' mode. A background worker runs KousinSouko and then returns to the list or detail panel. Helpers
' build the two combo-box value lists, reset the detail panel's Modified flags and define the
' output column list. MakeExcel_Direct uses that column list to write every warehouse row to a
' fresh xlsx file and open it.
Option Explicit On

Imports MiteRio.MstDef.defMstListExcelFormat

Partial Public Class WarehouseMasterForm
  Inherits FRM_COM01_001

    'Windows フォーム デザイナで必要です。

#Region "変数（フォーム作成時用の変数定義"
#End Region

#Region "振分モード"
#End Region

#Region "コントロールイベント"
#Region "検索方法をクリック"
  Private Sub radSearchCd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchCd.CheckedChanged
    ' Clearing the search box and copying the ImeMode and Format of the code field makes the box
    ' accept the same input as the field being searched, so no leftover text in another format
    ' remains.
    If radSearchCd.Checked Then
      txtJoken.Text = ""
      txtJoken.ImeMode = txtCd.ImeMode
      txtJoken.Format = txtCd.Format
    End If
  End Sub

  Private Sub radSearchNm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchNm.CheckedChanged
    ' Same setup as the code search, but taken from the name field txtNm1.
    If radSearchNm.Checked Then
      txtJoken.Text = ""
      txtJoken.ImeMode = txtNm1.ImeMode
      txtJoken.Format = txtNm1.Format
    End If
  End Sub

  Private Sub radSearchKm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchKm.CheckedChanged
    ' Same setup, taken from the kana name field so the box accepts kana input.
    If radSearchKm.Checked Then
      txtJoken.Text = ""
      txtJoken.ImeMode = KanaNameInput.ImeMode
      txtJoken.Format = KanaNameInput.Format
    End If
  End Sub
#End Region
#Region "コントロールイベント"
  Private Sub txtCd_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                                                       txtFaxno.ModifiedChanged,
                                                                                       txtTelno.ModifiedChanged,
                                                                                       txtAdr2.ModifiedChanged,
                                                                                       txtMail.ModifiedChanged,
                                                                                       txtAdr1.ModifiedChanged, txtPostNo.ModifiedChanged, txtNm1.ModifiedChanged,
                                                                                       txtRm.ModifiedChanged, txtSoukoBnrCd.ModifiedChanged, txtEigTntCd.ModifiedChanged,
                                                                                       cboSoukoKbn.ModifiedChanged, BusinessCombo.ModifiedChanged, KanaNameInput.ModifiedChanged
    ' Only in 修正 mode does an edit switch the form to KobetuEditChanged; in other modes these
    ' events are ignored. The Modified check skips events where the flag was just cleared, such as
    ' by InitKobetuModified, so resetting flags does not count as an edit.
    If lblMode.Text = "修正" Then 'コードは 登録モード時にしか変えられない
      ' Modified is read through each editor's own type, so the sender is matched against each
      ' control type in turn; a sender of any other type does nothing.
      Select Case True
        Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
          If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified Then SubChangeMode(MyMode.KobetuEditChanged)
        Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
          If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Modified Then SubChangeMode(MyMode.KobetuEditChanged)
        Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
          If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified Then SubChangeMode(MyMode.KobetuEditChanged)
        Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
          If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified Then SubChangeMode(MyMode.KobetuEditChanged)
      End Select
    End If
  End Sub

  Private Sub radSiyoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                               Handles ActiveRadio.CheckedChanged
    ' The radio button has no Modified flag, so any CheckedChanged in 修正 mode counts as an edit.
    If lblMode.Text = "修正" Then 'コードは 登録モード時にしか変えられない
      SubChangeMode(MyMode.KobetuEditChanged)
    End If
  End Sub

#End Region
#End Region

#Region "バックグランドワーカーイベント"

  Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
    Try
      ' e.Result is set to -255 before the call, so an exception swallowed by the empty Catch
      ' below still reports failure to RunWorkerCompleted.
      e.Result = -255
      Dim intFncRtn As Integer = -255


        intFncRtn = KousinSouko()

      e.Result = intFncRtn
    Catch scrap As Exception
    End Try
  End Sub

  Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

  End Sub

  Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
    Dim rtn As String = ""
    Try


      ' -255 is the failure value, coming either from KousinSouko or from an exception in DoWork.
      ' On failure FK01.FK01_FncToTopGamenEx is called with rtn, and any text it puts there is
      ' shown as a warning in the Finally block. Otherwise the panel that matches m_curTaisyo is
      ' redisplayed.
      If CInt(e.Result) = -255 Then
        FK01.FK01_FncToTopGamenEx(Me.Handle, rtn)
      Else
        If m_curTaisyo = enmTaisyo.Itiran Then
          ShowItiranPanel()
        Else
          ShowKobetuPanel("")
        End If
      End If

    Catch scrap As Exception
    Finally

      ' The Finally block runs on both success and failure, so the form is always re-enabled, the
      ' cursor reset and the progress animation stopped.
      Me.Enabled = True
      Me.Cursor = Cursors.Default
      Ani_ProgressRev1.EndDsp()

      If rtn <> "" Then
        MessageBox.Show(rtn, "倉庫登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End Try

  End Sub
#End Region

#Region "関数"

#Region "メソッド"

  ''' <summary>
  ''' コンボボックス表示内容作成"
  ''' </summary>
  Private Sub MakeSentakuList()
    ' The locals refer to the same List objects as m_listSoukoKbn and m_listSiyoKbn, so Clear and
    ' Add here rebuild the form's lists in place.
    Dim lstSoukokbn As List(Of MstDef.gtypValList) = m_listSoukoKbn
    Dim lstSiyokbn As List(Of MstDef.gtypValList) = m_listSiyoKbn
    Dim itm As MstDef.gtypValList

    ' Warehouse kind values are 0 to 3 in display order; the value is what the combo stores, and
    ' the name is the text shown.
    lstSoukokbn.Clear()
    itm.value = 0
    itm.nm = "直送等在庫管理不要"
    lstSoukokbn.Add(itm)
    itm.value = 1
    itm.nm = "自社"
    lstSoukokbn.Add(itm)
    itm.value = 2
    itm.nm = "預け"
    lstSoukokbn.Add(itm)
    itm.value = 3
    itm.nm = "移動中"
    lstSoukokbn.Add(itm)

    ' Usage kind lists 1 (use) before 0 (do not use), so "use" comes first in the combo.
    lstSiyokbn.Clear()
    itm.value = 1
    itm.nm = "使用する"
    lstSiyokbn.Add(itm)
    itm.value = 0
    itm.nm = "使用しない"
    lstSiyokbn.Add(itm)

  End Sub

  ''' <summary>
  ''' マスタリストよりコンボボックス項目作成
  ''' </summary>
  ''' <param name="PI_List"></param>
  ''' <param name="PO_Cbo"></param>
  Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
    ' The combo is emptied first so repeated calls do not add duplicates. Items keep the list
    ' order, each showing nm and carrying value.
    PO_Cbo.Items.Clear()
    For i As Integer = 0 To PI_List.Count - 1
      PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
    Next

  End Sub

  ''' <summary>
  ''' 変更内容クリア
  ''' </summary>
  Private Sub InitKobetuModified()
    Dim cCtrl As System.Windows.Forms.Control
    ' Only direct children of pnlKobetuBody are reset; editors inside nested containers keep their
    ' Modified flag.
    For Each cCtrl In pnlKobetuBody.Controls
      Select Case True
        Case TypeOf cCtrl Is GrapeCity.Win.Editors.GcTextBox
          DirectCast(cCtrl, GrapeCity.Win.Editors.GcTextBox).Modified = False
        Case TypeOf cCtrl Is GrapeCity.Win.Editors.GcNumber
          DirectCast(cCtrl, GrapeCity.Win.Editors.GcNumber).Modified = False
        Case TypeOf cCtrl Is GrapeCity.Win.Editors.GcDateTime
          DirectCast(cCtrl, GrapeCity.Win.Editors.GcDateTime).Modified = False
        Case TypeOf cCtrl Is GrapeCity.Win.Editors.GcComboBox
          DirectCast(cCtrl, GrapeCity.Win.Editors.GcComboBox).Modified = False
      End Select
    Next
  End Sub

  ''' <summary>
  ''' 個別登録の表題を選択行のマスタデータに変更
  ''' </summary>
  ''' <param name="PI_Row"></param>
  Private Sub SetCurrentName(ByVal PI_Row As Integer)
    ' The heading is the text of columns 2 and 3 of the given row in the active sheet, joined by a
    ' space. PI_Row must be a valid row index of that sheet.
    lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 2).Text + " " + spdMaster.ActiveSheet.Cells(PI_Row, 3).Text
  End Sub

  ''' <summary>
  ''' 出力項目リスト作成"
  ''' </summary>
  Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
    Dim listOther As List(Of MstDef.gtypMstListKoumoku) = PO_KoumokuList
    Dim typOther As MstDef.gtypMstListKoumoku


    ' The list is cleared and rebuilt each call; its order becomes the column order of the Excel
    ' output. Each SqlColNm must match a column in the data set GetSouko returns, or
    ' MakeExcel_Direct fails when reading that column.
    listOther.Clear()
    ' Initialize is called before each entry so fields not set here do not carry over from the
    ' previous entry. Every entry starts with checked False.
    typOther.Initialize()
    typOther.JpnColNm = "倉庫コード"
    typOther.SqlColNm = "SOUKO_CD"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "倉庫名"
    typOther.SqlColNm = "SOUKO_NM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "倉庫略名"
    typOther.SqlColNm = "SOUKO_RM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "倉庫カナ名"
    typOther.SqlColNm = "SOUKO_KM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "郵便番号"
    typOther.SqlColNm = "POST_NO"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "住所１"
    typOther.SqlColNm = "ADR1"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "住所２"
    typOther.SqlColNm = "ADR2"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "電話番号"
    typOther.SqlColNm = "TELNO"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "FAX番号"
    typOther.SqlColNm = "FAXNO"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "メールアドレス"
    typOther.SqlColNm = "MAIL"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "倉庫分類"
    typOther.SqlColNm = "SOUKO_BNR_NM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "事業所"
    typOther.SqlColNm = "JIGYOU_RM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "営業担当者コード"
    typOther.SqlColNm = "EIG_TNT_CD"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "営業担当者名"
    typOther.SqlColNm = "EIG_TNT_RM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "倉庫区分"
    typOther.SqlColNm = "SOUKO_KBN_NM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "使用区分"
    typOther.SqlColNm = "SIYO_KBN_NM"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "登録日時"
    typOther.SqlColNm = "TRK_YMD"
    ' The two timestamps and the update count use xlGeneral. MakeExcel_Direct writes a column as
    ' numbers only when the entry is xlGeneral and also has a non-empty FormatStr; all other
    ' columns are written as text.
    typOther.XlsDataType = xlGeneral
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "更新日時"
    typOther.SqlColNm = "MNT_YMD"
    typOther.XlsDataType = xlGeneral
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "入力担当者コード"
    typOther.SqlColNm = "INPMAN"
    typOther.XlsDataType = xlText
    typOther.checked = False
    listOther.Add(typOther)

    typOther.Initialize()
    typOther.JpnColNm = "更新回数"
    typOther.SqlColNm = "CNTER"
    typOther.XlsDataType = xlGeneral
    typOther.checked = False
    listOther.Add(typOther)
  End Sub


  ''' <summary>
  ''' 倉庫マスタリストをExcelへ直接出力
  ''' </summary>
  ''' <param name="PI_OutList">出力項目</param>
  ''' <param name="PI_FileNm">出力ファイル</param>
  ''' <param name="PO_ErrMsg">エラーメッセージ</param>
  ''' <returns>0=成功 0以外：失敗</returns>
  Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
    Dim cnt As Integer
    Dim ds As DataSet = Nothing
    Dim iRowPos As Integer
    Dim intRtn As Integer = -255
    Dim excel As OfficeOpenXml.ExcelPackage = Nothing

    Try
      PO_ErrMsg = ""
      ds = New DataSet

      'Get Data
      With m_clsSouko
        Dim strPrint As String = ""             'NULL
        ' An empty strPrint is passed and all rows are fetched. A negative count returns -255 with
        ' whatever message GetSouko set.
        cnt = .GetSouko(ds, strPrint, PO_ErrMsg)          '全データ  
        If cnt < 0 Then
          ' Exit Try goes straight to Finally, so the data set is still disposed and -255 is
          ' returned.
          Exit Try
        ElseIf cnt = 15 Then
          PO_ErrMsg = "出力するデータがありません"
          Exit Try
        End If
      End With

      Dim fi As New System.IO.FileInfo(PI_FileNm)
      ' An existing file is deleted first because ExcelPackage opened on an existing file loads
      ' its contents; this way the package always starts from an empty workbook. FileInfo is
      ' created again so it no longer reports the deleted file.
      If fi.Exists Then
        fi.Delete()
        fi = New System.IO.FileInfo(PI_FileNm)
      End If

      excel = New OfficeOpenXml.ExcelPackage(fi)
      Dim sheet As OfficeOpenXml.ExcelWorksheet = excel.Workbook.Worksheets.Add("Sheet1")

      ' Row 1 holds the JpnColNm headers. Each column gets the Meiryo UI font and either the
      ' entry's FormatStr or "@" (text) as its number format, using the same rule as the data
      ' loop.
      iRowPos = 1
      For cColumn As Integer = 0 To PI_OutList.Count - 1
        sheet.Cells(iRowPos, cColumn + 1).Value = PI_OutList(cColumn).JpnColNm
        sheet.Column(cColumn + 1).Style.Font.Name = "Meiryo UI"
        If PI_OutList(cColumn).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral AndAlso PI_OutList(cColumn).FormatStr <> "" Then
          sheet.Column(cColumn + 1).Style.Numberformat.Format = PI_OutList(cColumn).FormatStr
        Else
          sheet.Column(cColumn + 1).Style.Numberformat.Format = "@"
        End If

      Next

      'データ部
      iRowPos = iRowPos + 1
      ' Data begins at row 2, one sheet row per data set row; for example, 3 rows fill sheet rows
      ' 2 to 4.
      For cRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
        Dim row As DataRow = ds.Tables(0).Rows(cRow)

        For cColumn As Integer = 0 To PI_OutList.Count - 1
          Dim strSQLCol As String = PI_OutList(cColumn).SqlColNm
          Dim strCsvCol As String = PI_OutList(cColumn).JpnColNm
          ' For a numeric column a null becomes 0 and any other value is converted with CDec, so a
          ' non-numeric value throws and is reported through the Catch block.
          If PI_OutList(cColumn).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(cColumn).FormatStr <> "" Then
            If Not row.IsNull(strSQLCol) Then
              sheet.Cells(iRowPos, cColumn + 1).Value = CDec(row(strSQLCol))
            Else
              sheet.Cells(iRowPos, cColumn + 1).Value = 0
            End If

          Else
            If Not row.IsNull(strSQLCol) Then
              ' Text values are trimmed and CrLf pairs become a single space so each record stays
              ' on one line of its cell; a null becomes an empty string.
              sheet.Cells(iRowPos, cColumn + 1).Value = Replace(CStr(row(strSQLCol)).Trim, ControlChars.CrLf, " ")
            Else
              sheet.Cells(iRowPos, cColumn + 1).Value = ""
            End If
          End If

        Next

        iRowPos = iRowPos + 1
      Next

      sheet.Cells.AutoFitColumns()

      ' The file is saved before COM08_OpenFile is called, so the opened file already holds all
      ' rows. intRtn is set to 0 only after both steps succeed.
      excel.Save()
      COM08_OpenFile(PI_FileNm)

      ds.Dispose()
      ds = Nothing
      intRtn = 0

    Catch ex As Exception
      ' Frame 0 of a new StackTrace is this method, so the message ends with the class and method
      ' name after the exception text and a blank line.
      Dim st As New StackTrace()
      Dim sf As StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sf.GetMethod().Name
    Finally
      ' ds may already have been disposed and set to Nothing on success, so the check avoids a
      ' second Dispose. The package is disposed on every path that created it.
      If ds IsNot Nothing Then
        ds.Dispose()
        ds = Nothing
      End If
      If excel IsNot Nothing Then
        excel.Dispose()
      End If
    End Try
    Return intRtn
  End Function


#End Region
#End Region

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Designer components are disposed only on an explicit Dispose call and only if any were
      ' created; the base form then releases its own resources.
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

End Class
