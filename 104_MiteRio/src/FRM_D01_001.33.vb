' Runs part of the quotation entry screen (the messages call it 見積伝票): it applies saved user
' settings, changes the form font, clears saved column widths, and moves to the previous or next
' quotation number. g_Settei holds parallel name/value lists for display items (Hyoji_*) and
' function items (Kinou_*). ReadUnyo_Settei fills those values from FK01_GetUnyoInfo under program
' key "D01", and the ChangeFromSettei_* methods apply them and write them back through
' FK01_WriteUnyoInfo under the same key. MoveDenpyo looks up the neighbouring MIT_NO in
' D01_MIT_HD, reloads the header through m_clsMit and m_Target, and then moves the screen mode
' forward. Each method builds an error text in wkMSG and shows it in its Finally block.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet.Data
Imports GrapeCity.Spreadsheet
Imports System.Text
Imports System.Runtime.InteropServices.Marshal

Imports CASTCommon
Imports FKCommon
Imports FKCommon.Util

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "独自構造体定義"
    ''' <summary>
    ''' Permission flags for actions that depend on the screen mode; Initialize sets all five to
    ''' True, so a freshly initialized value permits every action.
    ''' </summary>
    Private Structure typGamenKyoka     '各種処理可否をまとめたもの（画面モードによって可否が変わるボタンやセル）
        Dim EditValue As Boolean
        Dim RowAdd As Boolean
        Dim RowDel As Boolean
        Dim RowMov As Boolean
        Dim DbKousin As Boolean

        Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' Running totals for one detail block; Initialize zeroes the line count and every amount,
    ''' including the discount (_Neb) and foreign-currency totals.
    ''' </summary>
    Private Structure typBdTotal                '内訳行単位積上げ用変数
        Dim LineCnt As Integer
        Dim GENKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim GAI_KIN As Decimal              '外貨金額は表示しないが合計は計算する
        Dim KIN_Neb As Decimal
        Dim ZEIOFF_Neb As Decimal
        Dim ZEI_Neb As Decimal

        Sub Initialize()
            LineCnt = 0
            GENKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            GAI_KIN = 0
            KIN_Neb = 0
            ZEIOFF_Neb = 0
            ZEI_Neb = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Header values of the slip currently loaded. Initialize gives tax processing SeiqSoto, state
    ''' Mitumori, currency "JPY" and zero foreign-currency digits. MoveDenpyo calls Initialize when
    ''' a lookup fails, and on success it overwrites only MDATA_NO, TAX_PROC_FL, MIT_STATE and MEMO.
    ''' </summary>
    Private Structure typTarget     '検索種別による変更部分
        Dim MDATA_NO As Integer
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim MIT_STATE As genmMitState
        Dim MEMO As String
        Dim SHIP_VIA As String              'メール連絡用（見積書タイトル情報）
        Dim VESSEL_NAME As String           'メール連絡用（見積書タイトル情報）
        Dim TUKA_CD As String
        Dim GAI_TANKA_KETA As Integer
        Dim GAI_KIN_KETA As Integer

        Sub Initialize()
            MDATA_NO = 0
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            MIT_STATE = genmMitState.Mitumori
            MEMO = ""
            SHIP_VIA = ""
            VESSEL_NAME = ""
            TUKA_CD = "JPY"
            GAI_TANKA_KETA = 0
            GAI_KIN_KETA = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize clears every date except StartUpSysYmd, which keeps whatever value it already
    ''' had.
    ''' </summary>
    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Dim TaxKjnYmd As String
        Dim RateKjnYmd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Dim DefaultDenYmd As String

        Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds earlier copies of the three reference dates; Initialize empties all three.
    ''' </summary>
    Private Structure typPreVal
        Dim TaxKjnYmd As String
        Dim RateKjnYmd As String
        Dim GenkaKjnYmd As String

        Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
        End Sub
    End Structure
#Region "納入請求入力画面移行用情報構造体"
    ''' <summary>
    ''' Company and customer codes handed to the delivery/billing entry screen; both start empty.
    ''' </summary>
    Private Structure typNounyuKnskInitJoken
        Dim JigyouCd As String
        Dim TokskCd As String
        Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure
#End Region
#Region "品質管理検索画面移行用情報構造体"
    ''' <summary>
    ''' Same shape as the previous structure, used for the quality-control search screen; both codes
    ''' start empty.
    ''' </summary>
    Private Structure typHinKnskInitJoken
        Dim JigyouCd As String
        Dim TokskCd As String
        Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure
#End Region
#End Region

#Region "イベント（各種設定）"
    ''' <summary>
    ''' ユーザー設定表示設定変更処理
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim wkMSG As String = ""
        Try
            Dim CtlTitleLbl As System.Windows.Forms.Control    'コントロを巻き込むタイトルラベル
            Dim CtlObj As System.Windows.Forms.Control         'コントロール

            ' The loop index is used as a fixed item number in the Select below, so
            ' Hyoji_ItemValue(ii) must line up with Hyoji_ItemName(ii), and an index above 15
            ' changes nothing on screen but is still persisted.
            With g_Settei
                For ii As Integer = 0 To .Hyoji_ItemName.Count - 1
                    Dim blnValue As Boolean = .Hyoji_ItemValue(ii)
                    ' Reset on every pass so a case that sets no label or object does not reuse
                    ' the one from the previous item.
                    CtlTitleLbl = Nothing
                    CtlObj = Nothing
                    Select Case ii
                        Case 0      '受注ヘッダー項目
                            lblJyuKakudo_Title.Visible = blnValue
                            txtJyuKakudo.Visible = blnValue
                            CtlTitleLbl = Me.lblJyuKakudo_Title
                        Case 1      '知区ヘッダー項目
                            lblTiku_Title.Visible = blnValue
                            txtTikuCd.Visible = blnValue
                            lblTikuNm.Visible = blnValue
                            CtlTitleLbl = Me.lblTiku_Title
                        Case 2      '御担当ヘッダー項目
                            lblGotantou_Title.Visible = blnValue
                            lblGotantou_Sama.Visible = blnValue
                            txtGotantou.Visible = blnValue
                            CtlTitleLbl = Me.lblGotantou_Title
                        Case 3      '納入先ヘッダー項目
                            lblNounyu_Title.Visible = blnValue
                            txtNounyuCd.Visible = blnValue
                            txtNounyuNm1.Visible = blnValue
                            txtNounyuNm2.Visible = blnValue
                            CtlTitleLbl = Me.lblNounyu_Title
                            lblTelFaxNo_Title.Visible = blnValue
                            txtTelNo.Visible = blnValue
                            txtFaxNo.Visible = blnValue
                            ' This second assignment replaces lblJyuKakudo-style title handling
                            ' for this case: only lblTelFaxNo_Title's parent is made visible
                            ' below, not lblNounyu_Title's.
                            CtlTitleLbl = Me.lblTelFaxNo_Title
                        Case 4      '納入先住所ヘッダー項目
                            lblAdr_Title.Visible = blnValue
                            txtPostNo.Visible = blnValue
                            txtAdr1.Visible = blnValue
                            txtAdr2.Visible = blnValue
                            CtlTitleLbl = Me.lblAdr_Title
                            txtAdr3.Visible = blnValue
                            txtAdr4.Visible = blnValue
                            lblNounyuGotantou_Title.Visible = blnValue
                            txtNounyuGotantou.Visible = blnValue
                            lblNounyuGotantou_Sama.Visible = blnValue
                            ' txtAdr3's container goes through the overseas check below instead of
                            ' the plain title-label rule.
                            CtlObj = Me.txtAdr3
                        Case 5      '件名ヘッダー項目
                            lblKenmei_Title.Visible = blnValue
                            txtKenmei.Visible = blnValue
                            CtlTitleLbl = Me.lblKenmei_Title
                        Case 6      '納期期限ヘッダー項目
                            lblNounyuKigen_Title.Visible = blnValue
                            txtNounyuKigenCd.Visible = blnValue
                            txtNounyuKigenNm.Visible = blnValue
                            lblTorihiki_Title.Visible = blnValue
                            txtTorihikiCd.Visible = blnValue
                            txtTorihikiNm.Visible = blnValue
                            lblNounyuBasyo_Title.Visible = blnValue
                            txtNounyuBasyoCd.Visible = blnValue
                            txtNounyuBasyoNm.Visible = blnValue
                            lblYukoKigen_Title.Visible = blnValue
                            txtYukoKigenCd.Visible = blnValue
                            txtYukoKigenNm.Visible = blnValue
                            CtlTitleLbl = Me.lblNounyuKigen_Title
                        Case 7      '摘要ヘッダー項目
                            lblTekiyou_Title.Visible = blnValue
                            txtTekiCd.Visible = blnValue
                            txtTekiNm1.Visible = blnValue
                            txtTekiNm2.Visible = blnValue
                            CtlTitleLbl = Me.lblTekiyou_Title
                        Case 8      '明細上部
                            btnMemo.Visible = blnValue
                            lblMemo.Visible = blnValue
                            CtlTitleLbl = Me.btnMemo
                        Case 9     '商品コード名重量容量入数
                            ' Header text of these two columns is made transparent rather than
                            ' hiding the columns, so the columns stay in place and keep their
                            ' width.
                            Dim ColArray As New List(Of gtypSpdFldInfo)
                            ColArray.Add(m_SpdInfo.Fld(17))
                            ColArray.Add(m_SpdInfo.Fld(18))

                            For jj As Integer = 0 To ColArray.Count - 1
                                spd1_Main.ColumnHeader.Cells(ColArray(jj).Dan, ColArray(jj).Retu).ForeColor = If(blnValue, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
                            Next
                        Case 10     '持込有料
                            ' Cases 10 to 15 hide or show the whole spread column found through
                            ' m_SpdInfo.Fld(n).Retu.
                            spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = blnValue     'spd削除
                        Case 11     '支給品不具合
                            spd1_Main.Columns(m_SpdInfo.Fld(9).Retu).Visible = blnValue     'spd削除
                        Case 12     '加工指定
                            Dim ColArray As New List(Of gtypSpdFldInfo)
                            ColArray.Add(m_SpdInfo.Fld(12))
                            ColArray.Add(m_SpdInfo.Fld(13))

                            For jj As Integer = 0 To ColArray.Count - 1
                                spd1_Main.ColumnHeader.Cells(ColArray(jj).Dan, ColArray(jj).Retu).ForeColor = If(blnValue, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
                            Next
                        Case 13     '納期列
                            spd1_Main.Columns(m_SpdInfo.Fld(26).Retu).Visible = blnValue 'spd削除
                        Case 14     '高さ列
                            spd1_Main.Columns(m_SpdInfo.Fld(C_HD_PANEL_HEIGHT).Retu).Visible = blnValue 'spd削除
                        Case 15     '備考列
                            spd1_Main.Columns(m_SpdInfo.Fld(24).Retu).Visible = blnValue 'spd削除
                    End Select
                    ' A container is only ever switched on here, never off, so a False setting
                    ' hides the controls themselves but leaves their parent panel as it was.
                    If CtlTitleLbl IsNot Nothing Then
                        If blnValue Then CtlTitleLbl.Parent.Visible = True
                    End If
                    If CtlObj IsNot Nothing Then
                        If blnValue Then
                            ' A container tagged "海外" is shown only when the current customer's
                            ' GAIKOKU_FL is Soto; any other container is shown unconditionally.
                            If CStr(CtlObj.Parent.Tag) = "海外" Then
                                If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                                    CtlObj.Parent.Visible = True
                                End If
                            Else
                                CtlObj.Parent.Visible = True
                            End If
                        End If
                    End If
                    Dim strKey As String = .Hyoji_ItemName(ii)
                    ' Display settings are stored per operator (gstrInpMan) when
                    ' gunyHYOJI_SETTEI_TANTO is Ari, otherwise under the shared owner "9999";
                    ' ReadUnyo_Settei uses the same choice when reading. Values are written as "1"
                    ' or "0".
                    If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                        FK01_WriteUnyoInfo("D01", gstrInpMan, strKey, If(blnValue, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        FK01_WriteUnyoInfo("D01", "9999", strKey, If(blnValue, "1", "0"), "", True, True, "", "", "", "")
                    End If
                Next

                ' Each record spans DanSuu sheet rows, so the cell state is reset once per
                ' record's first row; for example, DanSuu 2 and RowCount 6 visit rows 0, 2 and 4.
                For ii As Integer = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    SpdSetCellState_OneLine(ii)     '再設定
                Next
            End With
        Catch ex As Exception
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ユーザー設定展開処理
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim wkMSG As String = ""
        Try
            With g_Settei
                ' Function settings are always saved under the current operator, unlike display
                ' settings.
                For ii As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim blnValue As Boolean = .Kinou_ItemValue(ii)
                    Dim strKey As String = .Kinou_ItemName(ii)
                    FK01_WriteUnyoInfo("D01", gstrInpMan, strKey, If(blnValue, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With
        Catch ex As Exception
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ユーザー設定フォントサイズ設定変更処理
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(PI_fontSize As Single)
        Dim wkMSG As String = ""
        Try
            ' Editing is ended and the active cell moved to field 0 of the current row before the
            ' font changes, so no open editor is left behind the resize.
            Me.HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim oldFont As System.Drawing.Font = Me.Font
            ' The font family stays the same and only the size is replaced.
            Me.Font = New System.Drawing.Font(oldFont.Name, PI_fontSize)

            ' Saved under "FormFontSize", which ReadUnyo_Settei reads back into FromFontSize.
            FK01_WriteUnyoInfo("D01", gstrInpMan, "FormFontSize", Me.Font.Size, "", True, True, "", "", "", "")
        Catch ex As Exception
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 項目列幅保存処理をクリア
    ''' </summary>
    Private Sub SetspdWidthClear()
        Dim wkMSG As String = ""
        Try
            Dim wkStr As String = ""
            ' The user is told first that the widths are reset only after reopening the screen;
            ' the flag is then cleared and an empty "spdWidth" entry is written to this form's
            ' section of the program ini file.
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & "一旦伝票入力画面を終了して開きなおしてください" _
                            , C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_saveSpdWidth = False
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", wkStr)

        Catch ex As Exception
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' ユーザー設定情報を読み込み
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        Dim wkMSG As String = ""
        Dim wkAry As New List(Of gtypUnyoInfo)
        Try
            With g_Settei
                ' The owner used here must match ChangeFromSettei_Hyoji so that values are read
                ' from where they were written.
                If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                    FK01_GetUnyoInfo("D01", gstrInpMan, "", wkAry, wkMSG, "")
                Else
                    FK01_GetUnyoInfo("D01", "9999", "", wkAry, wkMSG, "")
                End If

                For jj As Integer = 0 To wkAry.Count - 1
                    Dim strKey As String = wkAry(jj).UNYO_KEY
                    ' Any stored value other than "1" is read as False.
                    Dim blnValue As Boolean = (wkAry(jj).UNYO_VAL = "1")

                    ' A key with no matching display item is ignored, and the first matching name
                    ' takes the value.
                    For ii As Integer = 0 To .Hyoji_ItemName.Count - 1
                        If strKey = .Hyoji_ItemName(ii) Then
                            .Hyoji_ItemValue(ii) = blnValue
                            Exit For
                        End If
                    Next
                Next

                ' The second read always uses the current operator, because function settings and
                ' the font size are saved only under gstrInpMan.
                FK01_GetUnyoInfo("D01", gstrInpMan, "", wkAry, wkMSG, "")
                For jj As Integer = 0 To wkAry.Count - 1
                    Dim strKey As String = wkAry(jj).UNYO_KEY
                    Dim blnValue As Boolean = (wkAry(jj).UNYO_VAL = "1")
                    ' The font size is not a Boolean, so its raw string is kept in FromFontSize
                    ' and the Kinou lookup is skipped for it.
                    If strKey = "FormFontSize" Then
                        .FromFontSize = wkAry(jj).UNYO_VAL
                        Continue For
                    End If
                    For ii As Integer = 0 To .Kinou_ItemName.Count - 1
                        If strKey = .Kinou_ItemName(ii) Then
                            .Kinou_ItemValue(ii) = blnValue
                            Exit For
                        End If
                    Next
                Next
            End With
        Catch ex As Exception
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 前後の見積伝票へ移動
    ''' </summary>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        ' PI_ZengoFl 0 moves to the previous number and any other value moves to the next one.
        Dim wkMSG As String = ""
        Dim strTargetNo As String

        Dim wkMtHd As New List(Of CLS_D01_Mit.gtypMitHd)
        Dim sbSQL As New StringBuilder
        Dim ret As Integer
        Dim dstRead As DataSet = Nothing
        Dim wkNo As String = ""

        Try
            strTargetNo = txtMitNo.Text
            ' A blank number becomes "999999999", so "previous" finds the highest number below it,
            ' while "next" looks only for numbers above it.
            If strTargetNo.Trim = "" Then strTargetNo = "999999999"
            '移動先を取得
            If PI_ZengoFl = 0 Then
                '前へ
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("MIT_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D01_MIT_HD ")
                sbSQL.AppendLine("WHERE ")
                ' The number is left-padded to nine characters for the string comparison; for
                ' example, "123" becomes six spaces followed by "123".
                sbSQL.AppendLine("MIT_NO < '" & Com06_ForSql(strTargetNo.Trim.PadLeft(9), False) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sbSQL.AppendLine("ORDER BY ")
                ' With descending order, row 0 is the nearest lower number; the "next" query uses
                ' ascending order for the same reason.
                sbSQL.AppendLine("MIT_NO DESC ")
                dstRead = New DataSet
                ret = gcnnMain.ExecuteAdapter(sbSQL.ToString, dstRead, "")
                ' Ok takes row 0, Inv means no neighbour exists, and any other code is a read
                ' failure; both failure paths jump to AndEnd, and Finally then shows wkMSG.
                Select Case ret
                    Case Com01Def.Com01Err.Ok
                        wkNo = dstRead.Tables(0).Rows(0).Item("MIT_NO")
                    Case Com01Def.Com01Err.Inv
                        wkMSG = "一番前の伝票です。"
                        GoTo AndEnd
                    Case Else
                        wkMSG = "見積データの読み込みに失敗しました。"
                        GoTo AndEnd
                End Select
            Else
                '次へ
                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("MIT_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D01_MIT_HD ")
                sbSQL.AppendLine("WHERE ")
                sbSQL.AppendLine("MIT_NO > '" & Com06_ForSql(strTargetNo.Trim.PadLeft(9), False) & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("MIT_NO ASC ")
                dstRead = New DataSet
                ret = gcnnMain.ExecuteAdapter(sbSQL.ToString, dstRead, "")
                Select Case ret
                    Case Com01Def.Com01Err.Ok
                        wkNo = dstRead.Tables(0).Rows(0).Item("MIT_NO")
                    Case Com01Def.Com01Err.Inv
                        wkMSG = "一番後の伝票です。"
                        GoTo AndEnd
                    Case Else
                        wkMSG = "見積データの読み込みに失敗しました。"
                        GoTo AndEnd
                End Select
            End If

            ' In add and edit modes, when btnF5 is enabled the user must confirm discarding input,
            ' and a No leaves everything unchanged. Delete modes move without asking. Any other
            ' mode is left as is, and later no SubModeEdit_2 call is made for it.
            Select Case True
                Case m_Mode = MyMode.Add_1, m_Mode = MyMode.Add_2, m_Mode = MyMode.Edit_1, m_Mode = MyMode.Edit_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            GoTo AndEnd
                        End If
                    End If
                    m_Mode = MyMode.Edit_1
                Case m_Mode = MyMode.Delete_1, m_Mode = MyMode.Delete_2
                    '出力済の伝票は参照モードでの呼出（処理取消入力中から呼出の場合は取消モードに）
                    m_Mode = MyMode.Delete_1
            End Select
            'クラスに検索キーを設定し、ヘッダ情報を取得する
            With m_clsMit.m_Joken
                ' The search range is set to a single number (From = To). Ordering by date and
                ' then MDATA_NO descending puts the newest header at index 0.
                .Initialize()
                .MitNo_Fr = wkNo
                .MitNo_To = wkNo
                .OrderBy = "MH.DEN_YMD DESC, MH.MDATA_NO DESC"
            End With
            ret = m_clsMit.GetDenpyoLst(wkMtHd, wkMSG, True)
            If ret = 0 Then
                Dim selIdx As Integer = 0
                ' When several headers share the number, ShowSansyoForMitNo is given the list and
                ' selIdx to pick one; with a single row, index 0 is used.
                If wkMtHd.Count > 1 Then ShowSansyoForMitNo(wkMtHd, selIdx)

                With wkMtHd(selIdx)
                    txtMitNo.Text = .MIT_NO
                    lblJyuRelayFl.Visible = (.JYU_RELAY_FL = genmJyuRelayFl.Ari)
                    txtTokskCd.Text = .TOKSK_CD
                    ' Modified is cleared after the text is set in code, so loading does not count
                    ' as an edit of the customer code.
                    txtTokskCd.Modified = False

                    txtTokskNm1.Text = .TOKSK_NM1
                    txtTokskNm2.Text = .TOKSK_NM2
                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)    'ComboBox
                End With
                'ヘッダー情報を変数に格納
                With m_Target
                    .MDATA_NO = wkMtHd(selIdx).MDATA_NO
                    .TAX_PROC_FL = wkMtHd(selIdx).TAX_PROC_FL
                    .MIT_STATE = wkMtHd(selIdx).MIT_STATE
                    .MEMO = wkMtHd(selIdx).MEMO
                End With
            Else
                'クリア
                txtMitNo.Text = ""
                lblJyuRelayFl.Visible = False
                txtTokskCd.Text = ""
                txtTokskCd.Modified = False

                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)    'ComboBox
                m_Target.Initialize()

                ' Inv (no such quotation) is the one failure code that shows no message here.
                If ret <> Com01Def.Com01Err.Inv Then
                    ' wkMSG is emptied after it is shown so the Finally block does not show the
                    ' same message a second time.
                    MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wkMSG = ""
                End If
            End If
            'MdNo別から移動していれば変更フラグはクリア
            Me.txtMitNo.Modified = False
            Me.lblMitNo_Title.Text = "見積No"
            ' The mode was set to Edit_1 or Delete_1 above, so this always advances to the
            ' matching second stage, even after a failed load.
            Select Case True
                Case m_Mode = MyMode.Add_1, m_Mode = MyMode.Add_2, m_Mode = MyMode.Edit_1, m_Mode = MyMode.Edit_2
                    Call SubModeEdit_2(MyMode.Edit_2)
                Case m_Mode = MyMode.Delete_1, m_Mode = MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2)
            End Select
            Exit Sub


' Reached only through GoTo, when there is no neighbour, the read fails, or the user declines to
' discard input.
AndEnd:
            Exit Sub
        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method under the
            ' exception text.
            Dim st As New StackTrace(0) 'StackTraceオブジェクトの作成
            wkMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name    'エラーメッセージの設定
        Finally
            If wkMSG <> "" Then
                MessageBox.Show(wkMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'エラーメッセージの表示
            End If
        End Try
    End Sub

End Class
