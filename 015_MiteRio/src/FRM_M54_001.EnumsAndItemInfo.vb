' Partial form code for maintaining per-customer product prices: enums for screen modes, sort
' orders and the grid's column indices, plus handlers that fill the header and grid. Validating
' the customer code loads that customer into the shared MDL_M54_Main.m_clsToksk, shows its price
' type, rate, tax handling and currency, and shows the tax-inclusive columns only for yen. It then
' copies rate, price type and rounding flag into MDL_M54_Main.m_clsTokTnk, so price lookups made
' afterwards through SetHinInfo use them. SetHinInfo fetches one product's prices into a grid row,
' and SetGaiTankaStyle re-formats the foreign-currency price style to the currency's decimal
' places.
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Drawing
Imports System.Collections.Generic
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef



Partial Public Class FRM_M54_001
    Inherits FRM_COM01_001

#Region "列挙型定数"
    ''' <summary>画面モード定義列挙</summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>0:初期化エラー</summary>
        InitErr
        ''' <summary>1:初期状態</summary>
        Init
        ''' <summary>2:確定</summary>
        Kakutei
        ''' <summary>3:変更あり</summary>
        Changed
    End Enum

    ''' <summary>並び順順序定義列挙</summary>
    ''' <remarks></remarks>
    Private Enum enmSortOrder
        ''' <summary>1:商品コード順(品名メイン)</summary>
        HinCd
        ''' <summary>2:品名カナ順(品名メイン)</summary>
        Kana
        ''' <summary>3:登録順(品名メイン)</summary>
        Trk
        ''' <summary>4:商品コード順(文字商品コードメイン)</summary>
        BnrHinCd
    End Enum

    ''' <summary>グリッド列番号定義列挙体</summary>
    ''' <remarks></remarks>
    Public Enum enmCol
        ''' <summary>0:変更フラグ</summary>
        HenkoFlg
        ''' <summary>1:削除用チェックボックス</summary>
        DelBtn
        ''' <summary>2:商品コード</summary>
        HinCd
        ''' <summary>3:商品名略</summary>
        HinRm
        ''' <summary>4:商品名2</summary>
        HinNm2
        ''' <summary>5:文字商品名</summary>
        HinBnrNm
        ''' <summary>6:単位名</summary>
        TaniNm
        ''' <summary>7:課税売上略名</summary>
        KazeiUriRm
        ''' <summary>8:掛率</summary>
        KakeRate
        ''' <summary>9:付替単価(抜)</summary>
        HuriTnkNuki
        ''' <summary>10:販売員単価(抜)</summary>
        HanbTnkNuki
        ''' <summary>11:売上単価(抜)</summary>
        UriTnkNuki
        ''' <summary>12:付替単価(込)</summary>
        HuriTnkKomi
        ''' <summary>13:販売員単価(込)</summary>
        HanbTnkKomi
        ''' <summary>14:売上単価(込)</summary>
        UriTnkKomi
        ''' <summary>15:課税売上コード</summary>
        KazeiUriCd
        ''' <summary>16:行データカウンタ</summary>
        Cnter
    End Enum

    '************************************************************************************************
    '* 定数定義
    '************************************************************************************************

    '************************************************************************************************
    '* 変数定義
    '************************************************************************************************

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Runs after the customer code box validates; a blank box leaves every label and column as it
    ''' was.
    ''' </summary>
    Private Sub txtTokskCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokskCd.Validated

        ' Carries both lookup messages and exception text; the Finally block shows it whenever it
        ' is non-empty, so no success path may set it.
        Dim PC_MSG As String = ""

        Try

            '空文字の場合、処理終了
            If txtTokskCd.Text = "" Then Exit Try

            '得意先コードチェック&情報取得
            If MDL_M54_Main.m_clsToksk.GetOneToksk(txtTokskCd.Text, PC_MSG, MstDef.defFindSiyoKbn.All) <> 0 Then
                ' On a failed lookup only the code box is cleared; labels, headers and columns
                ' keep whatever the previous customer set.
                txtTokskCd.Text = ""
                Exit Try
            End If

            ' A price type outside the five listed cases leaves the label text from the previous
            ' customer unchanged.
            Select Case MDL_M54_Main.m_clsToksk.myData.TKA_SYURUI

                Case genmTokskTkaSyurui.HyojunUri
                    lblTkaSyurui.Text = "標準売上単価"

                Case genmTokskTkaSyurui.UriTka1
                    lblTkaSyurui.Text = "売上単価1"

                Case genmTokskTkaSyurui.UriTka2
                    lblTkaSyurui.Text = "売上単価2"

                Case genmTokskTkaSyurui.UriTka3
                    lblTkaSyurui.Text = "売上単価3"

                Case genmTokskTkaSyurui.UriTka4
                    lblTkaSyurui.Text = "売上単価4"

            End Select
            ' The rate is shown with a percent sign, e.g. a rate of 80 displays as "80%".
            lblTkaKakeRate.Text = CStr(MDL_M54_Main.m_clsToksk.myData.TKA_KAKE_RATE) & "%"

            ' As with the price type, an unlisted tax flag leaves the earlier label text in place.
            Select Case MDL_M54_Main.m_clsToksk.myData.TAX_PROC_FL

                Case genmTaxProcFl.SeiqSoto
                    lblTaxProcFl.Text = "請求時外税"

                Case genmTaxProcFl.DenSoto
                    lblTaxProcFl.Text = "伝票毎外税"

                Case genmTaxProcFl.DenUti
                    lblTaxProcFl.Text = "伝票毎内税"

                Case genmTaxProcFl.DenMeisaiSoto
                    lblTaxProcFl.Text = "伝票明細毎外税"

                Case genmTaxProcFl.Nasi
                    lblTaxProcFl.Text = "税計算なし"

            End Select


            lblTukaCd.Text = MDL_M54_Main.m_clsToksk.myData.TUKA_CD

            ' The header is retitled only when foreign-currency use is enabled; row 1 of the
            ' column header holds the unit price caption.
            If FK01.gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then

                If MDL_M54_Main.m_clsToksk.myData.TUKA_CD = "JPY" Then
                    spdMeisai.ActiveSheet.ColumnHeader.Cells(1, CInt(enmCol.UriTnkNuki)).Text = "単価(円)"
                Else
                    ' Non-yen codes are embedded in the caption, e.g. "USD" gives "単価(USD)".
                    spdMeisai.ActiveSheet.ColumnHeader.Cells(1, CInt(enmCol.UriTnkNuki)).Text = "単価(" & MDL_M54_Main.m_clsToksk.myData.TUKA_CD & ")"
                End If
            End If


            Dim flg As Boolean
            '円の時のみ税込単価列を表示
            If MDL_M54_Main.m_clsToksk.myData.TUKA_CD = "JPY" Then
                flg = True
            Else
                flg = False
            End If
            ' The three tax-inclusive price columns are shown or hidden together, following flg.
            spdMeisai.ActiveSheet.Columns(CInt(enmCol.HuriTnkKomi)).Visible = flg
            spdMeisai.ActiveSheet.Columns(CInt(enmCol.HanbTnkKomi)).Visible = flg
            spdMeisai.ActiveSheet.Columns(CInt(enmCol.UriTnkKomi)).Visible = flg


            ' These copies feed the price-table object, which SetHinInfo queries next; without
            ' them it would use the previous customer's values.
            MDL_M54_Main.m_clsTokTnk.m_tokTKA_KAKE_RATE = MDL_M54_Main.m_clsToksk.myData.TKA_KAKE_RATE
            MDL_M54_Main.m_clsTokTnk.m_tokTKA_SYURUI = MDL_M54_Main.m_clsToksk.myData.TKA_SYURUI
            MDL_M54_Main.m_clsTokTnk.m_tokKNG_HSU_FL = MDL_M54_Main.m_clsToksk.myData.KNG_HSU_FL

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message names this class and handler.
            Dim StackT As New System.Diagnostics.StackTrace
            Dim StackF As System.Diagnostics.StackFrame
            StackF = StackT.GetFrame(0)
            PC_MSG = ex.Message & vbCrLf & vbCrLf _
                            & StackF.GetMethod.ReflectedType.ToString & vbCrLf & StackF.GetMethod.Name

        Finally
            If PC_MSG <> "" Then
                MessageBox.Show(PC_MSG, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 商品情報を取得し、画面に表示します。
    ''' </summary>
    ''' <param name="PI_HinCd">取得対象商品コード</param>
    ''' <param name="PI_Row">処理対象の設定先行インデックス</param>
    ''' <returns>0:処理終了 0以外:False</returns>
    ''' <remarks></remarks>
    Private Function SetHinInfo(ByVal PI_HinCd As String, PI_Row As Integer) As Integer
        ' Receives lookup messages or exception text; anything left here is shown in Finally.
        Dim PC_MSG As String = ""
        Dim rtn As Integer
        ' Stays -255 unless execution reaches the end of the Try block, so any early exit or
        ' exception returns -255.
        Dim retValue As Integer = -255

        Try

            '商品単価マスタ用カーソル取得
            MDL_M54_Main.m_clsTokTnk.m_Joken.Initialize()

            '個別(初期値設定)
            MDL_M54_Main.m_clsTokTnk.m_Joken.TokskCd = m_tokskCd

            ' Setting both ends of the code range to the same value restricts the query to this
            ' one product.
            MDL_M54_Main.m_clsTokTnk.m_Joken.HinCd1 = PI_HinCd
            MDL_M54_Main.m_clsTokTnk.m_Joken.HinCd2 = PI_HinCd

            ' Index 0 maps to "P" and 1 to "C"; any other index, including -1 with nothing
            ' selected, falls through to "K".
            If cboTnkFl.SelectedIndex = 0 Then
                MDL_M54_Main.m_clsTokTnk.m_Joken.TankaFl = "P"
            ElseIf cboTnkFl.SelectedIndex = 1 Then
                MDL_M54_Main.m_clsTokTnk.m_Joken.TankaFl = "C"
            Else
                MDL_M54_Main.m_clsTokTnk.m_Joken.TankaFl = "K"
            End If

            MDL_M54_Main.m_clsTokTnk.m_Joken.AllHin = True
            MDL_M54_Main.m_clsTokTnk.m_Joken.UseKakeRate = m_useKakeRate
            ' The combo's index is passed straight through as the sort order.
            MDL_M54_Main.m_clsTokTnk.m_Joken.Junjo = cboSortOrder.SelectedIndex       '並び順設定


            ' Fills m_tokskTnk; only its first element is read below.
            rtn = MDL_M54_Main.m_clsTokTnk.GetTokskTnk(m_tokskTnk, PC_MSG)
            If rtn <> 0 Then
                ' Code 15 is replaced with a fixed "not retrieved" message; other non-zero codes
                ' keep whatever message the call left.
                If rtn = 15 Then
                    PC_MSG = "商品情報が取得できませんでした"
                End If
                Exit Try
            End If

            With spdMeisai.ActiveSheet


                ' With the list master code blank, the row is cleared instead of filled, and 0 is
                ' still returned.
                If txtItiranMstCd.Text.Trim() <> "" Then

                    ' Text columns are trimmed, because the values may carry trailing padding.
                    .Cells(PI_Row, enmCol.HinRm).Text = Trim(m_tokskTnk(0).HIN_RM)
                    .Cells(PI_Row, enmCol.HinNm2).Text = Trim(m_tokskTnk(0).HIN_NM2)
                    .Cells(PI_Row, enmCol.HinBnrNm).Text = Trim(m_tokskTnk(0).HIN_BNR_NM1)
                    .Cells(PI_Row, enmCol.TaniNm).Text = Trim(m_tokskTnk(0).TANI_NM)
                    .Cells(PI_Row, enmCol.KazeiUriRm).Text = Trim(m_tokskTnk(0).KAZEI_URIRM)

                    ' Numeric columns are assigned through Value rather than Text, so the cell
                    ' types format them.
                    .Cells(PI_Row, enmCol.KakeRate).Value = m_tokskTnk(0).KAKE_RATE
                    .Cells(PI_Row, enmCol.HuriTnkNuki).Value = m_tokskTnk(0).HURI_TNK_NUKI
                    .Cells(PI_Row, enmCol.HanbTnkNuki).Value = m_tokskTnk(0).HANB_TNK_NUKI        '販売員単価(売上単価抜)
                    .Cells(PI_Row, enmCol.UriTnkNuki).Value = m_tokskTnk(0).URI_TNK_NUKI

                    .Cells(PI_Row, enmCol.HuriTnkKomi).Value = m_tokskTnk(0).HURI_TNK_KOMI
                    .Cells(PI_Row, enmCol.HanbTnkKomi).Value = m_tokskTnk(0).HANB_TNK_KOMI        '販売員単価(売上単価込)
                    .Cells(PI_Row, enmCol.UriTnkKomi).Value = m_tokskTnk(0).URI_TNK_KOMI

                    .Cells(PI_Row, enmCol.KazeiUriCd).Text = Trim(m_tokskTnk(0).KAZEI_URICD)

                Else

                    'リセット
                    .Cells(PI_Row, 3, PI_Row, 7).Text = ""
                    ' By enmCol, columns 3-7 are HinRm through KazeiUriRm and 8-14 are KakeRate
                    ' through UriTnkKomi; KazeiUriCd (15) and the code columns are left untouched.
                    .Cells(PI_Row, 8, PI_Row, 14).Value = 0

                End If

            End With

            ' Reached only when the query succeeded and the row was written or reset.
            retValue = 0

        Catch ex As Exception
            Dim StackT As New System.Diagnostics.StackTrace
            Dim StackF As System.Diagnostics.StackFrame
            StackF = StackT.GetFrame(0)
            PC_MSG = ex.Message & vbCrLf & vbCrLf _
                            & StackF.GetMethod.ReflectedType.ToString & vbCrLf & StackF.GetMethod.Name

        Finally
            ' Both failure paths display here before returning, so callers only need to test for
            ' non-zero.
            If PC_MSG <> "" Then
                MessageBox.Show(PC_MSG, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return retValue

    End Function

    ''' <summary>
    ''' 掛け率設定による外貨単価列のスタイルを変更します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGaiTankaStyle()
        ' Builds a fresh currency cell type each call so the decimal places follow the current
        ' currency.
        Dim currencyStyle As New FarPoint.Win.Spread.CellType.CurrencyCellType
        currencyStyle.AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.AllArrows
        ' With FixedPoint on, a currency digit count of 2 shows 1234.5 as "1,234.50".
        currencyStyle.DecimalPlaces = m_typTuka.TANKA_KETA
        currencyStyle.DecimalSeparator = "."
        currencyStyle.DropDownButton = False
        currencyStyle.FixedPoint = True
        currencyStyle.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.Yes
        ' Input is limited to 0 through 999,999,999.
        currencyStyle.MaximumValue = 999999999
        currencyStyle.MinimumValue = 0
        currencyStyle.NegativeRed = True
        currencyStyle.ShowCurrencySymbol = False
        currencyStyle.ShowSeparator = True
        currencyStyle.Separator = ","
        currencyStyle.SpinButton = False

        Dim mystyle As New FarPoint.Win.Spread.NamedStyle

        ' Replacing the named style's cell type re-formats every cell that uses that style. If the
        ' name is not registered, Find returns Nothing and this assignment throws, and the method
        ' has no handler of its own.
        spdMeisai.NamedStyles.Find(C_STYLENAME_GAI_TANKA).CellType = currencyStyle

    End Sub
#End Region




End Class
