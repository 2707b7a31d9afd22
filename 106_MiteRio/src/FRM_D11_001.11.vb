Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '========================================================================================
    ' 内部変数宣言
    '========================================================================================

    '========================================================================================
    ' 機能　：電表示関連チェック
    ' 返礼　：0=正常終了, 0以外=エラー
    ' 機能説明：
    ' 備考　：
    '========================================================================================
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        '初期処理
        DispSetting_By_DenpyoKinou = -255
        Try
            PO_ErrMsg = ""

            With m_SpdInfo.Fld(6)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE           '規格
            End With

            '倉庫使わない場合は項目自体を無効に
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then

                With m_SpdInfo.Fld(8)
                    .IsYuko = False                                               '無効
                    .IsDisp = False                                               '表示OFF
                    .IsSkip = True                                                'Tabスキップ
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""            '列ヘッダーを消す
                End With

                'ケース数不要なので在庫数量も無効に
                m_SpdInfo.Fld(7).IsYuko = False
                m_SpdInfo.Fld(40).IsYuko = False

            End If

            'ケース一括入力不可
            If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then

                With m_SpdInfo.Fld(14)
                    .IsYuko = False                                               '無効
                    .IsDisp = False                                               '表示OFF
                    .IsSkip = True                                                'Tabスキップ
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""            '列ヘッダーを消す
                End With
                With m_SpdInfo.Fld(15)
                    .IsYuko = False                                               '無効
                    .IsDisp = False                                               '表示OFF
                    .IsSkip = True                                                'Tabスキップ
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""            '列ヘッダーを消す
                End With

            End If

            '棚卸の数量浮動少数点
            Select Case FK01.gunyTANA_SUR_KBN
                Case FKDef.genmTanaSurKbn.Jur   'Ｘ.X / XX.X
                    m_sZaikoSurFormat = FK01.gstrFmtJurSyosuDisp
                Case FKDef.genmTanaSurKbn.Nagasa   'Ｘ.XX / XX.X
                    m_sZaikoSurFormat = FK01.gstrFmtNagasaSyosuDisp
                Case Else
                    m_sZaikoSurFormat = FK01.gstrFmtSurSyosuDisp
            End Select

            '正常終了=0を返す
            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function

    '========================================================================================
    ' 機能　：スキップ制御テーブルから読み込み
    ' 返礼　：0=正常終了, 0以外=エラー
    ' 機能説明：
    ' 備考　：
    '========================================================================================
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        '初期処理
        SkipSetting_By_C11_KOUMOKU = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.* "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " C11_KOUMOKU AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.DEN_BNR_CD = '5' AND"
            strSQL = strSQL & " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            strSQL = strSQL & " A.SIYO_KBN = 1 AND"
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            intRtn = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If intRtn <> Com01Def.Com01Err.Ok Then
                If intRtn = Com01Def.Com01Err.Inv Then
                    '担当者で絞り込んで読込できなかった場合、次に全体から読み込み
                    strSQL = ""
                    strSQL = strSQL & "SELECT"
                    strSQL = strSQL & " A.* "
                    strSQL = strSQL & "FROM"
                    strSQL = strSQL & " C11_KOUMOKU AS A "
                    strSQL = strSQL & "WHERE"
                    strSQL = strSQL & " A.DEN_BNR_CD = '5' AND"
                    strSQL = strSQL & " RTRIM(A.TAN_CD) = '' AND"
                    strSQL = strSQL & " A.SIYO_KBN = 1 AND"
                    strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    ds = New DataSet
                    intRtn = gcnnMain.ExecuteAdapter(strSQL, ds, "")
                    If intRtn <> Com01Def.Com01Err.Ok Then
                        If intRtn = Com01Def.Com01Err.Inv Then
                            Return 0
                        Else
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            Exit Try
                        End If
                    End If
                Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            With ds.Tables(0)

                Dim i As Integer
                Dim A_SkipKmk As String

                For i = 0 To .Rows.Count - 1
                    If CInt(.Rows(i).Item("CHECK_FL")) = 1 Then
                        A_SkipKmk = Trim(.Rows(i).Item("KOUMOKU"))
                        Select Case A_SkipKmk
                            'ヘッダー項目
                            Case "JYU_NO"
                                txtJyuNo.TabStop = False
                            Case "KEIJO_FL"
                                chkKeijoFl.TabStop = False
                            Case "DEN_YMD"
                                txtDenYmd.TabStop = False
                            Case "SIME_YMD"
                                txtSimeYmd.TabStop = False
                            Case "HAIT_YMD"
                                txtHaitYmd.TabStop = False
                            Case "TAN_CD"
                                txtTanCd.TabStop = False
                            Case "GOTANTOU"
                                txtGotantou.TabStop = False
                            Case "NOUNYU_CD"
                                txtNounyuCd.TabStop = False
                            Case "NOUNYU_NM1"
                                txtNounyuNm1.TabStop = False
                            Case "NOUNYU_NM2"
                                txtNounyuNm2.TabStop = False
                            Case "POST_NO"
                                txtPostNo.TabStop = False
                            Case "ADR1"
                                txtAdr1.TabStop = False
                            Case "ADR2"
                                txtAdr2.TabStop = False
                            Case "TELNO"
                                txtTelNo.TabStop = False
                            Case "FAXNO"
                                txtFaxNo.TabStop = False
                            Case "ADR3"
                                txtAdr3.TabStop = False
                            Case "ADR4"
                                txtAdr4.TabStop = False
                            Case "NOUNYU_GOTANTOU"
                                txtNounyuGotantou.TabStop = False
                            Case "TIKU_CD"
                                txtTikuCd.TabStop = False
                            Case "TOKSK_TNO"
                                txtTokskTno.TabStop = False
                            Case "KENMEI"
                                txtKenmei.TabStop = False
                            Case "SHIP_VIA"
                                btnShipVia.TabStop = False
                            Case "VESSEL_NAME_TITLE"
                                cboVesselNameTitle.TabStop = False
                            Case "VESSEL_NAME"
                                btnVessel.TabStop = False
                            Case "TUKA_CD"
                                cboTuka.TabStop = False
                            Case "RATE"
                                txtRate.TabStop = False
                            Case "TEKI_CD"
                                txtTekiCd.TabStop = False
                            Case "TEKI_NM1"
                                txtTekiNm1.TabStop = False
                            Case "TEKI_NM2"
                                txtTekiNm2.TabStop = False
                            Case "GENKAKE_FL"
                                radGenkakeFl_Kake.TabStop = False
                                radGenkakeFl_Cash.TabStop = False
                                radGenkakeFl_Mae.TabStop = False
                                m_IsSkip_GenkakeFl = True
                            Case "MEMO"
                                btnMemo.TabStop = False

                            'グリッド項目
                            Case "DENKU_CD"
                                m_SpdInfo.Fld(3).IsSkip = True
                            Case "HIN_NM1"
                                m_SpdInfo.Fld(5).IsSkip = True
                            Case "KIKAKU"
                                m_SpdInfo.Fld(6).IsSkip = True
                            Case "SOUKO_CD"
                                m_SpdInfo.Fld(7).IsSkip = True
                            Case "LOT_NO"
                                m_SpdInfo.Fld(9).IsSkip = True
                            Case "SELL_BY_YMD"
                                m_SpdInfo.Fld(11).IsSkip = True
                            Case "IRI_SUR"
                                m_SpdInfo.Fld(14).IsSkip = True
                            Case "CASE_SUR"
                                m_SpdInfo.Fld(15).IsSkip = True
                            Case "G_TANKA_FL"
                                m_SpdInfo.Fld(12).IsSkip = True
                            Case "TANKA_FL"
                                m_SpdInfo.Fld(13).IsSkip = True
                            Case "JUR"
                                m_SpdInfo.Fld(17).IsSkip = True
                            Case "SUR"
                                m_SpdInfo.Fld(16).IsSkip = True
                            Case "TANI_NM"
                                m_SpdInfo.Fld(19).IsSkip = True
                            Case "GENTANKA"
                                m_SpdInfo.Fld(22).IsSkip = True
                            Case "TANKA"
                                m_SpdInfo.Fld(24).IsSkip = True
                            Case "GENKA"
                                m_SpdInfo.Fld(23).IsSkip = True
                            Case "KIN"
                                m_SpdInfo.Fld(25).IsSkip = True
                            Case "GAI_TANKA"
                                m_SpdInfo.Fld(20).IsSkip = True
                            Case "GAI_KIN"
                                m_SpdInfo.Fld(21).IsSkip = True
                            Case "BIKOU"
                                m_SpdInfo.Fld(26).IsSkip = True
                                m_SpdInfo.Fld(27).IsSkip = True
                            Case "CHECK_MK"
                                m_SpdInfo.Fld(29).IsSkip = True
                            Case "UGSF_FL"
                                m_SpdInfo.Fld(28).IsSkip = True
                            Case "KAZEI_CD"
                                m_SpdInfo.Fld(30).IsSkip = True

                            '合計
                            Case "IKKATUZEI"
                                txtZeiSum.TabStop = False
                            Case "NEBIKI"
                                txtNebiki.TabStop = False
                        End Select
                    End If
                Next
            End With

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()                                             'DataSetオブジェクト開放
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '========================================================================================
    ' 機能　：ヘッダーパネルの高さを再計算
    ' 返礼　：0=正常終了, 0以外=エラー
    ' 機能説明：
    ' 備考　：
    '========================================================================================
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Dim ctlBase As New Control
        Dim ctlWork As New Control
        Dim bVis As Boolean

        Dim sBottom As Integer = 0

        '初期処理
        ShrinkHeaderPanel = -255
        Try
            PO_ErrMsg = ""

            'スキップされたパネルは自動的に非表示に
            For Each ctlBase In pnlHd.Controls
                If ctlBase.GetType.Name = "Panel" Then
                    bVis = False
                    For Each ctlWork In ctlBase.Controls
                        If ctlWork.Visible Then
                            bVis = True
                            Exit For
                        End If
                    Next
                    If bVis = False Then
                        ctlBase.Visible = False
                    Else
                        ctlBase.Visible = True
                    End If
                End If
            Next

            '一番下になっている可視Panelを求める
            For Each ctlBase In pnlHd.Controls
                If ctlBase.GetType.Name = "Panel" And ctlBase.Visible Then
                    With ctlBase
                        If .Top + .Height > sBottom Then
                            sBottom = .Top + .Height
                        End If
                    End With
                End If
            Next


            grpHd.Height = sBottom + 37

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        sf.GetMethod.ReflectedType.ToString & vbNewLine &
                        sf.GetMethod.Name
        End Try
    End Function


End Class
