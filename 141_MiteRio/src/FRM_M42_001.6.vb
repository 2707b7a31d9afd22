' Appends a new supplier row with default values to the spdMaster grid, and gives the help text
' shown for a grid column. SpdAddRow checks the add permission and appends one row at the end of
' the active sheet. It then applies cell styles and writes default codes, each paired with a
' display name looked up through GetValListNm. Next it overlays the tax, rounding and honorific
' values from a freshly initialized CLS_M42_Sirsk.gtypSirsk record, and finally applies cell locks
' to the row. Errors are collected into one string and shown in a warning box from the Finally
' block. ShowSetumei maps a column index to the explanation placed in lblSetumei, reading length
' limits from the matching edit controls so the text follows their settings.
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef
Imports MiteRio.Datas
Imports MiteRio.Validation.DataValidator

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' 新規行を追加する
    ''' </summary>
    Private Function SpdAddRow() As Integer
        ' Collects the error text that the Finally block shows; it stays empty on success, so no
        ' message box appears then.
        Dim strErrInfo As String = ""
        ' -255 stays the result when an exception is caught or when SetSpdCellLock reports a
        ' negative value. The result becomes 0 only at the end of the Try block or when adding is
        ' not permitted.
        SpdAddRow = -255
        Dim rirekijyoho As New CLS_M42_Sirsk.gtypSirsk
        Try

            ' Without add permission the function returns 0 at once and leaves the sheet
            ' unchanged.
            If Not m_kengenAdd Then
                Return 0
            End If


            With spdMaster.ActiveSheet
                ' Inserting at index RowCount appends after the last row. With 5 rows the new row
                ' gets index 5 and RowCount becomes 6, so Row is 5.
                .AddRows(.RowCount, 1)
                Dim Row As Integer = .RowCount - 1

                '各セルのスタイルを変更
                .Cells(Row, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' The range from column 2 to the last column gets the text style first, and the
                ' lines after it restyle single columns. This range call must stay ahead of them,
                ' or it would reset their integer and right-aligned styles. Columns before 2 are
                ' not touched by the range.
                .Cells(Row, 2, Row, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ''数値表示になるセル (0を表示)
                .Cells(Row, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
                .Cells(Row, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
                .Cells(Row, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

                .Cells(Row, enmCol.FbTesuryo).StyleName = C_STYLENAME_INTEGER

                .Cells(Row, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(Row, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                ' Each coded item below writes its code into a code column and, through
                ' GetValListNm on the matching list, its display name into the paired Nm column.
                ' The two cells must be changed together whenever a default changes.
                Dim defVal As String
                '国内/海外＝国内
                defVal = CStr(0)
                .Cells(Row, enmCol.GaikokuFl).Text = defVal
                .Cells(Row, enmCol.GaikokuFlNm).Text = GetValListNm(m_listGaikokuFl, defVal)
                '通貨＝円
                .Cells(Row, enmCol.TukaCd).Text = "JPY"
                '一覧出力事業所
                .Cells(Row, enmCol.JigyouCd).Text = cboItiranJigyou.SelectedItem.Tag.ToString()
                .Cells(Row, enmCol.JigyouRm).Text = cboItiranJigyou.SelectedItem.Text

                ''仕入先分類１
                defVal = CStr(Me.m_DefaultSirskBnrCd)
                .Cells(Row, enmCol.SirskBnrCd1).Text = defVal
                Me.txtSirskBnrCd1.Text = defVal
                Me.txtSirskBnrCd1.CdCheck()
                .Cells(Row, enmCol.SirskBnrNm1).Text = lblSirskBnrNm1.Text
                ''仕入先種別
                defVal = CStr(CInt(genmSirskSyubetu.Common))
                .Cells(Row, enmCol.SirskSyubetu).Text = defVal
                .Cells(Row, enmCol.SirskSyubetuNm).Text = GetValListNm(m_listSirskSyubetu, defVal)
                defVal = CStr(1)
                ' Columns 47, 48 and 50 are addressed by literal index, not by enmCol members.
                ' Inserting or moving columns ahead of them changes which cells receive these
                ' values.
                .Cells(Row, 47).Text = defVal
                .Cells(Row, 48).Text = GetValListNm(m_listSihSiyoKbn, defVal)
                .Cells(Row, 50).Text = CStr(0)
                '締切形式
                .Cells(Row, enmCol.SimeYmd1).Text = "99"
                '締日２
                .Cells(Row, enmCol.SimeYmd2).Text = "0"
                '締日３
                .Cells(Row, enmCol.SimeYmd3).Text = "0"
                ' This is called after the three closing-day cells hold 99, 0 and 0, so the
                ' closing-type text it builds for this row can draw on those defaults.
                .Cells(Row, enmCol.SimeTypeNm).Text = CreateSimeTypeString(Row)
                '税処理区分
                Select Case gunyZEI_KEISAN
                    Case genmZeiKeisan.DenpyoUti
                        defVal = CStr(CInt(genmTaxProcFl.DenUti))
                    Case genmZeiKeisan.DenpyoSoto
                        defVal = CStr(CInt(genmTaxProcFl.DenSoto))
                    Case genmZeiKeisan.DenMeisaiSoto
                        defVal = CStr(CInt(genmTaxProcFl.DenMeisaiSoto))
                    Case genmZeiKeisan.Nasi
                        defVal = CStr(CInt(genmTaxProcFl.Nasi))
                    Case Else
                        defVal = CStr(0)
                End Select

                .Cells(Row, enmCol.TaxProcFl).Text = defVal
                .Cells(Row, enmCol.TaxProcFlNm).Text = GetValListNm(m_listTaxProcFl, defVal)
                '消費税端数計算区分
                defVal = CStr(CInt(genmTaxHsuFl.Down))
                .Cells(Row, enmCol.TaxHsuFl).Text = defVal
                .Cells(Row, enmCol.TaxHsuFlNm).Text = GetValListNm(m_listTaxHsuFl, defVal)
                '金額端数計算区分
                defVal = CStr(CInt(genmKngHsuFl.Down))
                .Cells(Row, enmCol.KngHsuFl).Text = defVal
                .Cells(Row, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFL, defVal)
                '単価種類
                defVal = CStr(CInt(genmSirskTkaSyurui.HyojunSir))
                .Cells(Row, enmCol.TkaSyurui).Text = defVal
                .Cells(Row, enmCol.TkaSyuruiNm).Text = GetValListNm(m_listTkaSyurui, defVal)
                '単価掛率
                .Cells(Row, enmCol.TkaKakeRate).Value = 100

                '手数料負担区分
                defVal = CStr(CInt(genmTesuuryoFl.Touhou))
                .Cells(Row, enmCol.TesuuryoFl).Text = defVal
                .Cells(Row, enmCol.TesuuryoFlNm).Text = GetValListNm(m_listTesuuryoFl, defVal)
                '手形サイト
                .Cells(Row, enmCol.TegataSite).Value = 0
                ''使用区分
                defVal = CStr(CInt(genmSiyoKbn.SiyoOn))
                .Cells(Row, enmCol.SiyoKbn).Text = defVal
                .Cells(Row, enmCol.SiyoKbnNm).Text = GetValListNm(m_listSiyoKbn, defVal)
                ''FB作成区分
                defVal = CStr(CInt(genmFbFl.Sinai))
                .Cells(Row, enmCol.FbFl).Text = defVal
                .Cells(Row, enmCol.FbFlNm).Text = GetValListNm(m_listFbFl, defVal)
                '自社口座との関係
                defVal = CStr(CInt(genmFbTakoFl.Tako))
                .Cells(Row, enmCol.FbTakoFl).Text = defVal
                .Cells(Row, enmCol.FbTakoFlNm).Text = GetValListNm(m_listFbTakoFl, defVal)
                'FB手数料計算区分
                defVal = CStr(CInt(genmFbTesuryoFl.Jido))
                .Cells(Row, enmCol.FbTesuryoFl).Text = defVal
                .Cells(Row, enmCol.FbTesuryoFlNm).Text = GetValListNm(m_listFbTesuryoFl, defVal)
                'FB振込方法
                defVal = CStr(CInt(genmFbFuriHouFl.Densin))
                .Cells(Row, enmCol.FbFuriHouFl).Text = defVal
                .Cells(Row, enmCol.FbFuriHouFlNm).Text = GetValListNm(m_listFbFuriHouFl, defVal)
                'FB取引口座種別
                defVal = CStr(CInt(FKDef.genmKozaSyu.Futu))
                .Cells(Row, enmCol.FbKozaSyu).Text = defVal
                .Cells(Row, enmCol.FbKozaSyuNm).Text = GetValListNm(m_listFbKozaSyu, defVal)
                .Cells(Row, enmCol.FbTesuryo).Value = 0
                '最終支払締切日
                .Cells(Row, enmCol.ShaSimYmd).Text = CreateSeiqSimString("", 0)
                .Cells(Row, enmCol.Cnter).Text = "0"

                ' The values from Initialize(True) overwrite the tax processing, consumption-tax
                ' rounding and amount rounding cells set earlier. The Select Case on
                ' gunyZEI_KEISAN and the genmTaxHsuFl/genmKngHsuFl defaults therefore never reach
                ' the saved row; change those defaults here instead.
                rirekijyoho.Initialize(True)
                ' The honorific comes only from the initialized record; no earlier line in this
                ' method sets it.
                .Cells(Row, enmCol.KeisyoNm).Text = rirekijyoho.KEISYO_NM
                .Cells(Row, enmCol.TaxProcFl).Text = CStr(rirekijyoho.TAX_PROC_FL)
                .Cells(Row, enmCol.TaxProcFlNm).Text = GetValListNm(m_listTaxProcFl, rirekijyoho.TAX_PROC_FL)
                .Cells(Row, enmCol.TaxHsuFl).Text = CStr(rirekijyoho.TAX_HSU_FL)
                .Cells(Row, enmCol.TaxHsuFlNm).Text = GetValListNm(m_listTaxHsuFl, rirekijyoho.TAX_HSU_FL)
                .Cells(Row, enmCol.KngHsuFl).Text = CStr(rirekijyoho.KNG_HSU_FL)
                .Cells(Row, enmCol.KngHsuFlNm).Text = GetValListNm(m_listKngHsuFL, rirekijyoho.KNG_HSU_FL)

                ' SetSpdCellLock runs on this one row (Row to Row) only after every default above
                ' is in place. A negative result leaves SpdAddRow at -255, and Exit Function still
                ' runs the Finally block, so any text in strErrInfo is shown.
                If SetSpdCellLock(Row, Row, strErrInfo) < 0 Then
                    Exit Function
                End If

            End With

            SpdAddRow = 0

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0. The message
            ' therefore names the declaring type and SpdAddRow below the exception text, separated
            ' by line breaks.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrInfo = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            ' Runs on every exit path, including the early Exit Function, so an error recorded
            ' anywhere in the method is shown once under the supplier registration title.
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets lblSetumei to the help text for the column PI_Col. Most full-width limits are computed
    ''' as MaxLength / 2 and half-width limits as MaxLength; for example, a MaxLength of 40 gives 20
    ''' full-width and 40 half-width characters. Because the limits are read from the edit controls,
    ''' changing a control's MaxLength updates the help text with no change here.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case enmCol.DelBtn, enmCol.DelBtn
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case enmCol.Cd
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & Me.txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"

            Case enmCol.Nm1
                lblSetumei.Text = "【名称１】必須入力です。全角" & CStr(Me.txtNm1.MaxLength / 2) & "文字、半角" & CStr(Me.txtNm1.MaxLength) & "文字まで指定できます"
            Case enmCol.Nm2
                lblSetumei.Text = "【名称２】全角" & CStr(Me.txtNm2.MaxLength / 2) & "文字、半角" & CStr(Me.txtNm2.MaxLength) & "文字まで指定できます"
            Case enmCol.KeisyoNm
                lblSetumei.Text = "【敬称】全角" & CStr(Me.txtKeisyoNm.MaxLength / 2) & "文字、半角" & CStr(Me.txtKeisyoNm.MaxLength) & "文字まで指定できます"
            Case enmCol.Rm
                lblSetumei.Text = "【略名】必須入力です。全角" & CStr(Me.txtRm.MaxLength / 2) & "文字、半角" & CStr(Me.txtRm.MaxLength) & "文字まで指定できます"
            Case enmCol.GaikokuFlNm
                lblSetumei.Text = "【国内/海外】リストから選択してください"
            Case enmCol.TukaCd
                lblSetumei.Text = "【通貨】必須入力です。国内得意先の場合は変更できません"

            Case enmCol.Adr1
                lblSetumei.Text = "【住所１】全角" & CStr(Me.txtAdr1.MaxLength / 2) & "文字、半角" & CStr(Me.txtAdr1.MaxLength) & "文字まで指定できます"
            Case enmCol.Adr2
                lblSetumei.Text = "【住所２】全角" & CStr(Me.txtAdr2.MaxLength / 2) & "文字、半角" & CStr(Me.txtAdr2.MaxLength) & "文字まで指定できます"
            Case enmCol.Adr3
                lblSetumei.Text = "【住所３】半角" & CStr(Me.txtAdr3.MaxLength) & "文字まで指定できます。海外文書のみ出力されます"
            Case enmCol.Adr4
                lblSetumei.Text = "【住所４】半角" & CStr(Me.txtAdr4.MaxLength) & "文字まで指定できます。海外文書のみ出力されます"
            Case enmCol.Km
                lblSetumei.Text = "【カナ】全角" & CStr(Me.txtKm.MaxLength / 2) & "文字、半角" & CStr(Me.txtKm.MaxLength) & "文字まで指定できます"
            Case enmCol.PostNo
                lblSetumei.Text = "【郵便番号】" & CStr(Me.txtPostNo.MaxLength) & "文字まで指定できます"
            Case enmCol.Telno
                lblSetumei.Text = "【電話番号】" & CStr(Me.txtTelno.MaxLength) & "文字まで指定できます"
            Case enmCol.Faxno
                lblSetumei.Text = "【FAX】" & CStr(Me.txtFaxno.MaxLength) & "文字まで指定できます"
            Case enmCol.Mail
                lblSetumei.Text = "【メール】" & CStr(Me.txtMail.MaxLength) & "文字まで指定できます"
            Case enmCol.Url
                lblSetumei.Text = "【URL】" & CStr(Me.txtUrl.MaxLength) & "文字まで指定できます"
            Case enmCol.Bikou
                lblSetumei.Text = "【備考】全角" & CStr(Me.txtBikou.MaxLength / 2) & "文字、半角" & CStr(Me.txtBikou.MaxLength) & "文字まで指定できます"
            Case enmCol.Bikou2
                lblSetumei.Text = "【備考】全角" & CStr(Me.txtBikou2.MaxLength / 2) & "文字、半角" & CStr(Me.txtBikou2.MaxLength) & "文字まで指定できます"
            Case enmCol.Bikou3
                lblSetumei.Text = "【備考】全角" & CStr(Me.txtBikou3.MaxLength / 2) & "文字、半角" & CStr(Me.txtBikou3.MaxLength) & "文字まで指定できます"

            ' All five supplier category columns share one text, so the same help appears
            ' whichever of them is active.
            Case enmCol.SirskKbn1, enmCol.SirskKbn2, enmCol.SirskKbn3, enmCol.SirskKbn4, enmCol.SirskKbn5
                lblSetumei.Text = "【仕入先区分】半角1文字を指定できます。検索に利用できます"
            Case enmCol.JigyouRm
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            ' A code column and its name column share a text, so the help is the same whether the
            ' code cell or the name cell is selected; the other lookup pairs below follow this
            ' pattern.
            Case enmCol.SirskBnrCd1, enmCol.SirskBnrNm1
                lblSetumei.Text = "【仕入先分類１】必須入力です。帳票によっては仕入先分類ごとに出力・集計されます。"
            Case enmCol.SirskBnrCd2, enmCol.SirskBnrNm2, enmCol.SirskBnrCd3, enmCol.SirskBnrNm3, enmCol.SirskBnrCd4, enmCol.SirskBnrNm4, enmCol.SirskBnrCd5, enmCol.SirskBnrNm5
                lblSetumei.Text = "【仕入先分類２～５】帳票によっては仕入先分類ごとに出力・集計されます。"
            Case enmCol.EigTntCd, enmCol.EigTntRm
                lblSetumei.Text = "【営業担当】必須入力です。仕入先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます"
            Case enmCol.SirskSyubetuNm
                lblSetumei.Text = "【仕入先種別】リストから選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.TikuCd, enmCol.TikuNm
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"
            Case enmCol.SihskCd
                lblSetumei.Text = "【支払先】必須入力です。残高（買掛/前払/支払）の集計先になります。別仕入先を支払先にする場合は登録済みの仕入先コードを指定してください。"
            Case enmCol.SimeTypeNm
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.TaxProcFlNm
                lblSetumei.Text = "【税処理区分】リストから選択してください。支払時外税を選択した場合は現掛区分に現金は設定できません"
            Case enmCol.TaxHsuFlNm
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"
            Case enmCol.KngHsuFlNm
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case enmCol.TkaSyuruiNm
                lblSetumei.Text = "【単価種類】仕入時に商品に登録されているどの単価を採用するか、リストから選択してください"
                ' The extra line about the currency-specific price master is appended only when
                ' foreign-currency use is enabled, that is, when gunyGAIKOKU_RIYO equals
                ' genmKyokaKbn.Ari.
                If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
                    lblSetumei.Text &= vbCrLf & "通貨が外貨の場合は通貨別単価マスタから単価を取得するため単価種類の設定は無視されます"
                End If
            Case enmCol.TkaKakeRate
                ' The allowed range is read from orgMinValue and orgMaxValue of txtTkaKakeRate, so
                ' the help stays in step with the editor's limits. The bill site text below does
                ' the same with txtTegataSite.
                lblSetumei.Text = "【単価掛率】採用単価への掛率を設定します。" & CStr(Me.txtTkaKakeRate.orgMinValue) & "～" & CStr(Me.txtTkaKakeRate.orgMaxValue) & "が指定できます"
            Case enmCol.Gotantou
                lblSetumei.Text = "【先方担当者】全角" & CStr(Me.txtGotantou.MaxLength / 2) & "文字、半角" & CStr(Me.txtGotantou.MaxLength) & "文字まで指定できます"
            Case enmCol.TesuuryoFlNm
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"
            Case enmCol.TegataSite
                lblSetumei.Text = "【手形ｻｲﾄ】" & CStr(Me.txtTegataSite.orgMinValue) & "日～" & CStr(Me.txtTegataSite.orgMaxValue) & "日が指定できます"
            Case enmCol.KozaCd, enmCol.KozaNm
                lblSetumei.Text = "【取引口座】指定した口座が支払入力で初期表示されます"
            Case enmCol.SousaiTokskCd, enmCol.SousaiTokskRm
                lblSetumei.Text = "【相殺得意先】支払入力で相殺指定時に初期表示される得意先です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.YayoiHjo
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.BugyoTorisk
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.DaijinHjo
                lblSetumei.Text = "【大蔵大臣補助】大蔵大臣行に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.SiyoKbn, enmCol.SiyoKbnNm
                lblSetumei.Text = "【使用区分】「仕入停止」は発注・仕入入力時に検索表示されません。「使用しない」にすると全ての伝票入力時や検索時に表示されません。"
            Case enmCol.FbFl, enmCol.FbFlNm
                lblSetumei.Text = "【FB作成区分】FB作成する場合はチェックをつけます。"
            Case enmCol.FbBankCd
                lblSetumei.Text = "【FB取引銀行番号】FB取引銀行番号を入力します。数字" & txtFbBankCd.MaxLength & "桁を指定します。"
            Case enmCol.FbBankNm
                lblSetumei.Text = "【FB取引銀行名】FB取引銀行名を入力します。全角" & txtFbBankNm.MaxLength / 2 & "文字、半角" & txtFbBankNm.MaxLength & "文字まで指定できます。"
            Case enmCol.FbBankKn
                ' For the kana fields the full-width count is MaxLength / 2 rounded down with
                ' COM07_RoundDecimal, so a MaxLength of 15 gives 7 full-width characters rather
                ' than 7.5.
                lblSetumei.Text = "【FB取引銀行カナ】FB取引銀行カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbBankkn.MaxLength / 2, 0, Com07.Com07_RoundKbn.Down)) & "文字、半角" & txtFbBankkn.MaxLength & "文字まで指定できます。"
            Case enmCol.FbSitenCd
                lblSetumei.Text = "【FB取引支店番号】FB取引支店番号を入力します。数字" & txtFbSitenCd.MaxLength & "桁を指定します。"
            Case enmCol.FbSitenNm
                lblSetumei.Text = "【FB取引支店名】FB取引支店名を入力します。全角" & txtFbSitenNm.MaxLength / 2 & "文字、半角" & txtFbSitenNm.MaxLength & "文字まで指定できます。"
            Case enmCol.FbSitenKn
                lblSetumei.Text = "【FB取引支店カナ】FB取引支店カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbSitenKn.MaxLength / 2, 0, Com07.Com07_RoundKbn.Down)) & "文字、半角" & txtFbSitenKn.MaxLength & "文字まで指定できます。"
            Case enmCol.FbKozaNo
                lblSetumei.Text = "【FB取引口座番号】FB取引口座番号を入力します。数字" & txtFbKozaNo.MaxLength & "桁を指定します。"
            Case enmCol.FbKozaSyu, enmCol.FbKozaSyuNm
                lblSetumei.Text = "【FB取引口座種別】FB取引口座種別をリストから選択してください。"
            Case enmCol.FbKozaKn
                lblSetumei.Text = "【FB口座名義カナ】FB口座名義カナ名を入力します。全角" & txtFbKozaKn.MaxLength / 2 & "文字、半角" & txtFbKozaKn.MaxLength & "文字まで指定できます。"

            Case enmCol.FbTakoFl, enmCol.FbTakoFlNm
                lblSetumei.Text = "【自社口座との関係】仕入先のFB口座と自社口座との関係をリストから選択してください。支払手数料の算出に利用されます。"
            Case enmCol.FbTesuryoFl, enmCol.FbTesuryoFlNm
                lblSetumei.Text = "【FB手数料計算区分】手数料負担が「先方」の場合のみ指定できます。リストから選択してください。"
            Case enmCol.FbTesuryo
                lblSetumei.Text = "【FB手数料】FB手数料計算区分が「固定」の場合のみ指定できます。"
            Case enmCol.FbFuriHouFl, enmCol.FbFuriHouFlNm
                lblSetumei.Text = "【FB振込方法】FB振込方法ををリストから選択してください。"
            Case enmCol.ShaSimYmd
                lblSetumei.Text = "【最終支払締切日】最終支払締切日です"
            Case enmCol.TrkYmd
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter
                lblSetumei.Text = "【更新回数】更新された回数です"
            ' Columns without help clear the label, so text from a previously selected column is
            ' not left showing.
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

End Class
