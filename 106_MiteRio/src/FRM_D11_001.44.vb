' Partial code of a sales entry form (the file's own comments say 売上入力) that inherits
' FRM_COM01_001 and adds private structures for edit permissions, detail totals, the loaded header
' record, reference dates and delivery-destination codes. The settings methods connect g_Settei to
' the screen: ReadUnyo_Settei fills g_Settei's display and function values and font size from
' stored operational info, and the ChangeFromSettei methods apply those values to controls and
' spread columns and write each one back through FK01_WriteUnyoInfo. MoveDenpyo finds the
' neighbouring voucher number in D11_URI_HD, then loads it through m_clsUri, fills the header
' controls and m_Target, and switches the view mode. Most methods collect failures in strErrMsg
' and show it once in their Finally block.
Option Strict On
Option Explicit On
Imports MiteRio.FK01
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "構造体"
    '// 売上入力：入力項目の編集制御用
    Private Structure typGamenKyoka
        ''' <summary>
        ''' Each flag gates one kind of screen editing; Initialize sets all five to True, so a
        ''' freshly initialized value permits everything until a flag is cleared.
        ''' </summary>
        Dim EditValue As Boolean    '明細編集・入力可否
        Dim RowAdd As Boolean       '行追加可否
        Dim RowDel As Boolean       '行削除可否
        Dim RowMov As Boolean       '行移動可否
        Dim DbKousin As Boolean     'DB更新処理可否
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' Accumulator for detail totals; Initialize sets the line count and all eight amounts to zero
    ''' so the same value can be reused for a new summation.
    ''' </summary>
    Private Structure typBdTotal
        Dim LineCnt As Integer
        Dim GENKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim KIN_Neb As Decimal
        Dim ZEIOFF_Neb As Decimal
        Dim ZEI_Neb As Decimal
        Dim GAI_KIN As Decimal

        Public Sub Initialize()
            LineCnt = 0
            GENKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KIN_Neb = 0
            ZEIOFF_Neb = 0
            ZEI_Neb = 0
            GAI_KIN = 0
        End Sub
    End Structure

    '// 売上入力：ターゲット行の函体
    Private Structure typTarget

        'Ｄ０９キーを持つ
        Dim DATA_NO As Integer  'Ｄ０９キー
        ''' <summary>
        ''' The record fields below are set from a loaded header in MoveDenpyo, and Initialize
        ''' resets them when no header is loaded.
        ''' </summary>
        Dim JDATA_NO As Integer
        Dim GENKAKE_FL As genmGenKakeFl    '現金掛区分
        Dim TAX_PROC_FL As genmTaxProcFl    '請求方式区分
        Dim MEMO As String
        Dim SHIP_VIA As String  '船会社
        Dim VESSEL_NAME As String       '船名
        Dim TUKA_CD As String       '通貨区分
        Dim GAI_TANKA_KETA As Integer   '小数点単価桁数
        Dim GAI_KIN_KETA As Integer   '小数点金額桁数

        ''' <summary>
        ''' Defaults are a credit sale (Kake), external-tax invoicing (SeiqSoto), currency "JPY" and
        ''' zero decimal digits for foreign unit price and amount.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            JDATA_NO = 0
            GENKAKE_FL = genmGenKakeFl.Kake '掛売
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto '請求書発行　外税
            MEMO = ""
            SHIP_VIA = ""
            VESSEL_NAME = ""
            TUKA_CD = "JPY"
            GAI_TANKA_KETA = 0
            GAI_KIN_KETA = 0
        End Sub
    End Structure

    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Dim TaxKjnYmd As String             '消費税計算基準日
        Dim RateKjnYmd As String            '為替計算基準日
        Dim GenkaKjnYmd As String           '原価計算基準日
        Dim ZaikoKjnYmd As String
        Dim DefaultDenYmd As String

        ''' <summary>
        ''' Only five of the six dates are cleared; StartUpSysYmd keeps whatever value it had before
        ''' the reset.
        ''' </summary>
        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the same three reference dates as typKjnDate, kept as a separate value.
    ''' </summary>
    Private Structure typPreVal
        Dim TaxKjnYmd As String             '消費税計算基準日
        Dim RateKjnYmd As String            '為替計算基準日
        Dim GenkaKjnYmd As String           '原価計算基準日

        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
        End Sub
    End Structure
    Private Structure typNounyuKnskInitJoken
        Dim JigyouCd As String                       '納入先会計事業部
        Dim TokskCd As String                        '納入先会計得意先
        Public Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure
#End Region

#Region "外部設定からの制御"
    ''' <summary>
    ''' The position i in Hyoji_ItemName decides which controls each setting drives, so reordering
    ''' the names changes which part of the screen a stored value shows or hides.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim strErrMsg As String = ""
        Try
            With g_Settei
                ' Indexes 0 to 7 switch header controls and 8 to 16 switch spread columns or
                ' header text; an index above 16 matches no Case but is still written back below.
                For i As Integer = 0 To .Hyoji_ItemName.Count - 1

                    Dim kyoka As Boolean = .Hyoji_ItemValue(i)
                    Dim titleCrl As Control = Nothing
                    Dim cbTarget As Control = Nothing

                    Select Case i
                        Case 0
                            '御担当
                            lblGotantou_Title.Visible = kyoka
                            lblGotantou_Sama.Visible = kyoka
                            txtGotantou.Visible = kyoka
                            titleCrl = lblGotantou_Title

                        Case 1
                            '納入先
                            lblNounyu_Title.Visible = kyoka
                            txtNounyuCd.Visible = kyoka
                            txtNounyuNm1.Visible = kyoka
                            txtNounyuNm2.Visible = kyoka
                            titleCrl = lblNounyu_Title

                            lblTelFaxNo_Title.Visible = kyoka
                            txtTelNo.Visible = kyoka
                            txtFaxNo.Visible = kyoka
                            titleCrl = lblTelFaxNo_Title


                        Case 2
                            '納入先住所
                            lblAdr_Title.Visible = kyoka
                            txtPostNo.Visible = kyoka
                            txtAdr1.Visible = kyoka
                            txtAdr2.Visible = kyoka
                            titleCrl = lblAdr_Title
                            txtAdr3.Visible = kyoka
                            txtAdr4.Visible = kyoka

                            lblNounyuGotantou_Title.Visible = kyoka
                            txtNounyuGotantou.Visible = kyoka
                            lblNounyuGotantou_Sama.Visible = kyoka
                            ' txtAdr3's container is shown through the cbTarget check below, which
                            ' looks at the container's Tag instead of always showing it.
                            cbTarget = txtAdr3


                        Case 3
                            '地区
                            lblTiku_Title.Visible = kyoka
                            txtTikuCd.Visible = kyoka
                            lblTikuNm.Visible = kyoka
                            titleCrl = lblTiku_Title

                        Case 4
                            '件名
                            lblKenmei_Title.Visible = kyoka
                            txtKenmei.Visible = kyoka
                            titleCrl = lblKenmei_Title

                        Case 5
                            lblTokskTno_Title.Visible = kyoka
                            txtTokskTno.Visible = kyoka
                            titleCrl = lblTokskTno_Title

                        Case 6
                            '摘要
                            lblTekiyou_Title.Visible = kyoka
                            txtTekiCd.Visible = kyoka
                            txtTekiNm1.Visible = kyoka
                            txtTekiNm2.Visible = kyoka
                            titleCrl = lblTekiyou_Title


                        Case 7
                            'メモボタン
                            btnMemo.Visible = kyoka
                            lblMemo.Visible = kyoka
                            titleCrl = btnMemo

                        Case 8  '明細
                            ' Fld(n).Retu is the sheet column of field n, so the whole column is
                            ' hidden or shown.
                            spd1_Main.Columns(m_SpdInfo.Fld(11).Retu).Visible = kyoka   '課税
                        Case 9
                            Dim lstFld As New List(Of gtypSpdFldInfo)
                            lstFld.Add(m_SpdInfo.Fld(22))
                            lstFld.Add(m_SpdInfo.Fld(23))
                            For ic As Integer = 0 To lstFld.Count - 1
                                ' These header cells are hidden by making their text transparent
                                ' rather than hiding the column, so the columns stay on screen
                                ' with their widths and only the header wording disappears.
                                spd1_Main.ColumnHeader.Cells(lstFld(ic).Dan, lstFld(ic).Retu).ForeColor = If(kyoka, Color.Black, Color.Transparent)
                            Next
                        Case 10
                            spd1_Main.Columns(m_SpdInfo.Fld(13).Retu).Visible = kyoka '計上区分
                        Case 11
                            spd1_Main.Columns(m_SpdInfo.Fld(14).Retu).Visible = kyoka
                        Case 12
                            '単価・金額 外貨見出し
                            Dim lstFld As New List(Of gtypSpdFldInfo)
                            lstFld.Add(m_SpdInfo.Fld(17))   '単価
                            lstFld.Add(m_SpdInfo.Fld(18))   '金額
                            For ic As Integer = 0 To lstFld.Count - 1
                                spd1_Main.ColumnHeader.Cells(lstFld(ic).Dan, lstFld(ic).Retu).ForeColor = If(kyoka, Color.Black, Color.Transparent)
                            Next
                        Case 13
                            spd1_Main.Columns(m_SpdInfo.Fld(26).Retu).Visible = kyoka
                        Case 14
                            spd1_Main.Columns(m_SpdInfo.Fld(28).Retu).Visible = kyoka
                        Case 15
                            spd1_Main.Columns(m_SpdInfo.Fld(30).Retu).Visible = kyoka
                        Case 16
                            spd1_Main.Columns(m_SpdInfo.Fld(31).Retu).Visible = kyoka
                    End Select

                    ' A container is only ever made visible here; when kyoka is False the parent
                    ' panel is left as it is and only its child controls were hidden above.
                    If titleCrl IsNot Nothing Then
                        If kyoka = True Then '非表示の場合は処理なし
                            titleCrl.Parent.Visible = True
                        End If
                    End If

                    If cbTarget IsNot Nothing Then
                        If kyoka = True Then
                            ' A container tagged "海外" is shown only when the customer's GAIKOKU_FL
                            ' is Soto; any other container is shown whenever the item is allowed.
                            If CType(cbTarget.Parent.Tag, String) = "海外" Then
                                If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                                    cbTarget.Parent.Visible = True
                                End If
                            Else
                                cbTarget.Parent.Visible = True
                            End If
                        End If
                    End If

                    'データベース更新処理 v101-11対応
                    Dim strItemName As String = .Hyoji_ItemName(i)
                    ' The key owner is the operator gstrInpMan when per-operator display settings
                    ' are enabled, otherwise the shared owner "9999"; ReadUnyo_Settei reads
                    ' display items with the same choice, and the value is stored as "1" or "0".
                    If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                        FK01_WriteUnyoInfo("D11", gstrInpMan, strItemName, If(kyoka = True, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        FK01_WriteUnyoInfo("D11", "9999", strItemName, If(kyoka = True, "1", "0"), "", True, True, "", "", "", "")

                    End If
                Next

                '明細行の設定
                For ic = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    SpdSetCellState_OneLine(ic)
                Next

            End With
        Catch ex As Exception
            ' The message joins the exception text with the reflected type and method name of the
            ' current frame; Finally shows it only when it is non-empty.
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' 外部設定からの制御・機能
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim strErrMsg As String = ""
        Try
            With g_Settei
                For i As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim jyoutai As Boolean = .Kinou_ItemValue(i)
                    Dim strItemName As String = .Kinou_ItemName(i)
                    ' Function settings are always stored under the operator gstrInpMan, unlike
                    ' display items, and ReadUnyo_Settei reads them back the same way.
                    FK01_WriteUnyoInfo("D11", gstrInpMan, strItemName, If(jyoutai = True, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With
        Catch ex As Exception
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' 外部設定からの制御・フォントサイズ設定
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)

        Dim strErrMsg As String = ""
        Try
            ' Cell editing is ended and the active cell is put on the first field column of row
            ' m_curRow before the form font is replaced.
            HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
            Dim fnt As Font = Me.Font
            ' Only the size changes; the family comes from the current font and no style is
            ' passed.
            Me.Font = New System.Drawing.Font(fnt.Name, PI_fontSize)
            'データベースに書き込み
            FK01_WriteUnyoInfo("D11", gstrInpMan, "FormFontSize", CType(Me.Font.Size, String), "", True, True, "", "", "", "")
        Catch ex As Exception
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
#End Region

#Region "明細列幅の設定を初期化する"
    ''' <summary>
    ''' 明細列幅の設定を初期化する
    ''' </summary>
    Private Sub SetspdWidthClear()

        Dim strErrMsg As String = ""
        Try
            ' The dialog only informs, so the clearing below always runs; the user is told the
            ' default widths appear after reopening the screen.
            Dim ret As Integer = MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' m_saveSpdWidth is cleared together with the stored "spdWidth" entry in the program's
            ' ini file.
            m_saveSpdWidth = False
            '保存されてる明細列幅を Clear する
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")
        Catch ex As Exception
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
#End Region
#Region "運用情報"
    ''' <summary>
    ''' 画面起動運用情報から制御パラメータ取得
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        ' Two reads fill g_Settei: display items first, then function items and the font size; a
        ' stored key that matches no item name is ignored, and an item with no stored key keeps
        ' its current value.
        Dim strErrMsg As String = ""
        Dim unyoval As New List(Of gtypUnyoInfo)    '運用情報データ - ref FK01

        Try
            With g_Settei

                '担当者制御から
                If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                    FK01_GetUnyoInfo("D11", gstrInpMan, "", unyoval, strErrMsg, "")
                Else
                    FK01_GetUnyoInfo("D11", "9999", "", unyoval, strErrMsg, "")
                End If


                For ic As Integer = 0 To unyoval.Count - 1
                    Dim strUNYO_KEY As String = unyoval(ic).UNYO_KEY       'Key（名称で記憶）
                    ' Only the exact text "1" counts as allowed; an empty or any other value makes
                    ' the item hidden.
                    Dim bkyoka As Boolean = (unyoval(ic).UNYO_VAL = "1")   'データ1:許可 それ以外:不許可
                    For i1 As Integer = 0 To .Hyoji_ItemName.Count - 1
                        If strUNYO_KEY = .Hyoji_ItemName(i1) Then
                            .Hyoji_ItemValue(i1) = bkyoka
                            Exit For ' ***** EXIT
                        End If
                    Next
                Next

                ' The second read always uses the operator's own key, whatever the per-operator
                ' display setting is, and the same list variable is passed again.
                FK01_GetUnyoInfo("D11", gstrInpMan, "", unyoval, strErrMsg, "")
                For ic As Integer = 0 To unyoval.Count - 1
                    Dim strUNYO_KEY As String = unyoval(ic).UNYO_KEY                   'Key（名称で記憶）
                    Dim bJyoutai As Boolean = (unyoval(ic).UNYO_VAL = "1")   'データ 1:On 0:Off

                    If strUNYO_KEY = "FormFontSize" Then
                        ' The stored font size is converted with CSng, so a non-numeric value
                        ' raises an exception and ends in the warning dialog.
                        .FromFontSize = CSng(unyoval(ic).UNYO_VAL)
                    Else
                        For i1 As Integer = 0 To .Kinou_ItemName.Count - 1
                            If strUNYO_KEY = .Kinou_ItemName(i1) Then
                                .Kinou_ItemValue(i1) = bJyoutai
                                Exit For ' ***** EXIT
                            End If
                        Next
                    End If
                Next
            End With
        Catch ex As Exception
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Comboセット"
    ''' <summary>
    ''' The combo is cleared first and then filled in list order with each name and value pair; an
    ''' empty list leaves it empty.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        PO_Cbo.Items.Clear()
        For i As Integer = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next
    End Sub
#End Region

#Region "MoveDenpyo"
    ''' <summary>
    ''' MoveDenpyo
    ''' </summary>
    ''' <param name="PI_ZengoFl">0:前の伝票 1:後の伝票</param>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        ' Finds the neighbouring voucher number, asks before discarding unsaved input, loads the
        ' header for that number and switches the screen to the matching view mode.
        Dim strErrMsg As String = ""
        Dim iRet As Integer
        Dim sAry As New List(Of CLS_D11_Uri.gtypUriHd)
        Dim sSQL As New System.Text.StringBuilder
        Dim dt As DataSet
        Dim strDenNo As String = ""
        Dim nextDenNo As String = ""

        Try

            strDenNo = txtDenNo.Text
            ' A blank number becomes "999999999", so the previous-voucher search returns the
            ' largest number below it, which is the last voucher, and that number itself is
            ' excluded by the query.
            If strDenNo.Trim = "" Then strDenNo = "999999999"
            ' Single quotes are doubled so the typed number can sit inside the quoted SQL literal.
            strDenNo = strDenNo.Replace("'", "''")

            If PI_ZengoFl = 0 Then
                '前の伝票No読み取り
                sSQL.Length = 0
                sSQL.AppendLine("SELECT ")
                sSQL.AppendLine("DEN_NO ")
                sSQL.AppendLine("FROM ")
                sSQL.AppendLine("D11_URI_HD ")
                sSQL.AppendLine("WHERE ")
                ' DEN_NO is compared with a quoted literal and sorted descending, and only the
                ' first row is used; with current "00000120" and stored "00000118" and "00000119"
                ' the result is "00000119".
                sSQL.AppendLine("DEN_NO < '" & strDenNo & "' AND ")
                sSQL.AppendLine("DEN_NO <> '" & CStr(999999999) & "' AND ")
                sSQL.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
                sSQL.AppendLine("ORDER BY ")
                sSQL.AppendLine("DEN_NO DESC ")
                dt = New DataSet

                Select Case gcnnMain.ExecuteAdapter(sSQL.ToString, dt, "")
                    Case Com01Def.Com01Err.Ok
                        '伝票Ｎｏ取得
                        nextDenNo = CType(dt.Tables(0).Rows(0).Item("DEN_NO"), String)
                    ' Inv is handled as no earlier row being found, so the screen stays as it is
                    ' and Finally shows the message.
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番前の伝票です。"
                        ' Exit Sub inside Try still runs Finally, which is how strErrMsg reaches
                        ' the user.
                        Exit Sub
                    Case Else
                        strErrMsg = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            Else
                '後の伝票No読み取り
                sSQL.Length = 0
                sSQL.AppendLine("SELECT ")
                sSQL.AppendLine("DEN_NO ")
                sSQL.AppendLine("FROM ")
                sSQL.AppendLine("D11_URI_HD ")
                sSQL.AppendLine("WHERE ")
                ' Mirror of the previous search: greater numbers sorted ascending, taking the
                ' first row as the nearest higher voucher.
                sSQL.AppendLine("DEN_NO > '" & strDenNo & "' AND ")
                sSQL.AppendLine("DEN_NO <> '" & CStr(999999999) & "' AND ")
                sSQL.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")
                sSQL.AppendLine("ORDER BY ")
                sSQL.AppendLine("DEN_NO ASC ")
                dt = New DataSet

                Select Case gcnnMain.ExecuteAdapter(sSQL.ToString, dt, "")
                    Case Com01Def.Com01Err.Ok
                        '伝票Ｎｏ取得
                        nextDenNo = CType(dt.Tables(0).Rows(0).Item("DEN_NO"), String)
                    Case Com01Def.Com01Err.Inv
                        strErrMsg = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        strErrMsg = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            End If

            ''データの有無チェックをする
            Select Case m_Mode
                ' The neighbour query runs before this check, so the confirmation is only asked
                ' when a neighbour exists; answering No leaves the current input and mode
                ' untouched.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    '入力の変更があった場合、キャンセルする
                    If btnF5.Enabled = True Then
                        Dim ret As Integer = MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If ret <> DialogResult.Yes Then '３．いいえ
                            Exit Sub
                        End If
                    End If
                    ' Add and edit modes both continue as editing an existing voucher, while
                    ' delete modes stay in delete.
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1
            End Select

            '次または前の伝票データ読込
            With m_clsUri.m_Joken
                ' The range From and To are both nextDenNo, so only headers with that exact number
                ' are fetched, newest date and data number first.
                .Initialize()
                .DenNo_Fr = nextDenNo
                .DenNo_To = nextDenNo
                .OrderBy = "UH.DEN_YMD DESC, UH.DATA_NO DESC"
            End With
            iRet = m_clsUri.GetDenpyoLst(sAry, strErrMsg, True)   'データ取得ＳＵＢ
            If iRet = Com01Def.Com01Err.Ok Then
                Dim idx As Integer = 0
                ' idx starts at 0, the newest row by the order above, and when more than one
                ' header shares the number the rows are passed to ShowSansyoForDenNo together with
                ' idx.
                If sAry.Count > 1 Then ShowSansyoForDenNo(sAry, idx)
                With sAry(idx)
                    Me.txtDenNo.Text = CType(.DEN_NO, String)
                    txtJyuNo.Text = .JYU_NO
                    ' Modified is reset after loading so the filled-in values do not count as user
                    ' changes.
                    txtJyuNo.Modified = False
                    txtTokskCd.Text = .TOKSK_CD
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = .TOKSK_NM1
                    txtTokskNm2.Text = .TOKSK_NM2
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                End With
                ' m_Target keeps the loaded header's DATA_NO key and its cash/credit flag,
                ' invoicing method and memo for later processing.
                With m_Target
                    .DATA_NO = sAry(idx).DATA_NO
                    .GENKAKE_FL = sAry(idx).GENKAKE_FL
                    .TAX_PROC_FL = sAry(idx).TAX_PROC_FL
                    .MEMO = sAry(idx).MEMO
                End With
            Else

                '画面クリア
                Me.txtDenNo.Text = ""
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False
                txtTokskCd.Text = ""
                txtTokskCd.Modified = False
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto) '請求書発行　外税
                Me.m_Target.Initialize()
                ' An Inv result clears the screen without a message; any other
                ' failure shows strErrMsg.
                If iRet <> Com01Def.Com01Err.Inv Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing the message after showing it keeps Finally from showing it a second
                    ' time.
                    strErrMsg = ""
                End If
            End If

            txtDenNo.Modified = False
            lblDenNo_Title.Text = "伝票No"
            ' The mode chosen above decides whether the voucher is shown for editing (Edit_2) or
            ' for deletion (Delete_2).
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    SubModeEdit_2(MyMode.Edit_2)
                Case MyMode.Delete_1, MyMode.Delete_2
                    SubModeEdit_2(MyMode.Delete_2)
            End Select

            ' Leaving here skips the Catch block, but Finally still runs and shows any message
            ' that is left.
            Exit Sub

        Catch ex As Exception
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
#End Region

End Class
