Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient

' 画面の初期化・表示調整（見出し部の高さ、海外項目、伝区リスト、項目スキップ、スプレッド初期化）
Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 見出し部：表示中の子コントロールを持たないパネルを隠し、見出し部の高さを表示中のパネルに合わせる
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Dim maxBottom As Integer = 0

        ShrinkHeaderPanel = -255

        Try
            PO_ErrMsg = ""

            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel Then
                    Dim anyVisible As Boolean = False
                    For Each child As Control In ctl.Controls
                        If child.Visible Then
                            anyVisible = True
                            Exit For
                        End If
                    Next
                    ctl.Visible = anyVisible
                End If
            Next

            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso ctl.Visible Then
                    If ctl.Top + ctl.Height > maxBottom Then maxBottom = ctl.Top + ctl.Height
                End If
            Next

            grpHd.Height = maxBottom + 37

            ShrinkHeaderPanel = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先の海外区分により、海外のみの見出し項目（Tag＝"海外"のパネル）と外貨単価・外貨金額の列を表示/非表示にする
    ''' </summary>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer

        Dim isVisible As Boolean
        Dim maxBottom As Integer = 0

        HideControls_On_GaikokuFl = -255

        Try
            PO_ErrMsg = ""
            isVisible = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso CStr(ctl.Tag) = "海外" Then
                    ctl.Visible = isVisible
                End If
            Next

            With m_SpdInfo
                spd1_Main.Columns(.Fld(fldId.GAI_TANKA).Retu).Visible = isVisible
                spd1_Main.Columns(.Fld(fldId.GAI_KIN).Retu).Visible = isVisible
            End With

            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso ctl.Visible Then
                    If ctl.Top + ctl.Height > maxBottom Then maxBottom = ctl.Top + ctl.Height
                End If
            Next
            grpHd.Height = maxBottom + 37
            m_grpHdHeight = grpHd.Height

            HideControls_On_GaikokuFl = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 伝区コンボ：現掛区分が共通（None）か引数の現掛区分と一致する伝区だけを表示する
    ''' </summary>
    Private Sub ChangeVisible_cboDenkuList(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)

        If m_DenkuSir Is Nothing Then Exit Sub

        For i As Integer = 0 To m_DenkuSir.Length - 1
            If i >= cboEditor_Denku.Items.Count Then Exit For
            Select Case m_DenkuSir(i).GENKAKE_FL
                Case FKDef.genmGenKakeFl.None, PI_GenkakeFl
                    cboEditor_Denku.Items(i).Visible = True
                Case Else
                    cboEditor_Denku.Items(i).Visible = False
            End Select
        Next

    End Sub

    ''' <summary>
    ''' 項目スキップ（C11_KOUMOKU、伝票分類 1＝仕入）：担当者の設定、なければ共通の設定で、
    ''' チェックありの項目をタブ移動・入力移動の対象から外す
    ''' </summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Const C_SQL As String = "SELECT A.KOUMOKU, A.CHECK_FL FROM C11_KOUMOKU AS A" &
                                " WHERE A.KAISYA_CD = @KAISYA_CD AND A.DEN_BNR_CD = '1' AND A.SIYO_KBN = 1 AND RTRIM(A.TAN_CD) = @TAN_CD"
        Dim dst As DataSet = Nothing
        Dim ret As Com01Def.Com01Err

        SkipSetting_By_C11_KOUMOKU = -255

        Try
            PO_ErrMsg = ""

            For Each tanCd As String In New String() {Trim(FK01.gstrInpMan), ""}
                dst = New DataSet
                ret = FK01.gcnnMain.ExecuteAdapter(C_SQL, dst, "",
                                                   New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd),
                                                   New SqlParameter("@TAN_CD", tanCd))
                If ret = Com01Def.Com01Err.Ok Then Exit For
                If ret <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            Next

            If ret = Com01Def.Com01Err.Ok Then
                For Each row As DataRow In dst.Tables(0).Rows
                    If CInt(row.Item("CHECK_FL")) <> FKDef.genmKyokaKbn.Ari Then Continue For
                    Dim koumoku As String = Trim(CStr(row.Item("KOUMOKU")))
                    Select Case koumoku
                        Case "DEN_YMD" : txtDenYmd.TabStop = False
                        Case "TAN_CD" : txtTanCd.TabStop = False
                        Case "GOTANTOU" : txtGotantou.TabStop = False
                        Case "CHOKUSO_CD" : txtChokusoCd.TabStop = False
                        Case "CHOKUSO_NM1" : txtChokusoNm1.TabStop = False
                        Case "CHOKUSO_NM2" : txtChokusoNm2.TabStop = False
                        Case "POST_NO" : txtPostNo.TabStop = False
                        Case "ADR1" : txtAdr1.TabStop = False
                        Case "ADR2" : txtAdr2.TabStop = False
                        Case "ADR3" : txtAdr3.TabStop = False
                        Case "ADR4" : txtAdr4.TabStop = False
                        Case "TELNO" : txtTelNo.TabStop = False
                        Case "FAXNO" : txtFaxNo.TabStop = False
                        Case "TIKU_CD" : txtTikuCd.TabStop = False
                        Case "KENMEI" : txtKenmei.TabStop = False
                        Case "SHIP_VIA" : btnShipVia.TabStop = False
                        Case "TUKA_CD" : cboTuka.TabStop = False
                        Case "RATE" : txtRate.TabStop = False
                        Case "TEKI_CD" : txtTekiCd.TabStop = False
                        Case "TEKI_NM1" : txtTekiNm1.TabStop = False
                        Case "TEKI_NM2" : txtTekiNm2.TabStop = False
                        Case "MEMO" : btnMemo.TabStop = False
                        Case "IKKATUZEI" : txtZeiSum.TabStop = False
                        Case "GENKAKE_FL"
                            radGenkakeFl_Kake.TabStop = False
                            radGenkakeFl_Cash.TabStop = False
                            radGenkakeFl_Mae.TabStop = False
                            m_IsSkip_GenkakeFl = True
                        Case Else
                            ' 明細の項目は列名（fldId）で指定する
                            Dim fld As fldId
                            If [Enum].TryParse(koumoku, True, fld) AndAlso fld < fldId.Count_Dsp Then
                                m_SpdInfo.Fld(fld).IsSkip = True
                            End If
                    End Select
                Next
            End If

            SkipSetting_By_C11_KOUMOKU = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If dst IsNot Nothing Then dst.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' スプレッドの初期化：選択・移動の設定、列数、非表示列（表示項目のない列と隠し項目の列）
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = OperationMode.Normal

                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                .ColumnCount = m_SpdInfo.ColCnt_All
                If m_SpdInfo.ColCnt_All > m_SpdInfo.ColCnt_Dsp Then
                    .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                End If

                Dim isAnyFldDisp(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                For i As Integer = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(i)
                        If .IsDisp Then
                            For c As Integer = .Retu To .Retu + .ColSpan - 1
                                isAnyFldDisp(c) = True
                            Next
                        End If
                    End With
                Next
                For c As Integer = 0 To isAnyFldDisp.Length - 1
                    If Not isAnyFldDisp(c) Then .Columns(c).Visible = False
                Next
            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Class
