' Reads per-user field skip settings and applies them to the header controls and the detail grid,
' shows or hides the overseas-only parts of the header, and resizes the header group box to fit
' the panels left visible. SkipSetting_By_C11_KOUMOKU takes header controls out of the tab order
' and marks grid fields in m_SpdInfo as skipped; it also sets m_IsSkip_GenkakeFl.
' HideControls_On_GaikokuFl and ShrinkHeaderPanel both set grpHd.Height to the lowest bottom edge
' of the visible panels in pnlHd plus 37. Only HideControls_On_GaikokuFl saves that height into
' m_grpHdHeight. Each function returns 0 on success and -255 on failure, with the message placed
' in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "独自メソッド"
    ''' <summary>
    ''' 項目スキップ
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer
        ' The result stays at -255 unless a path below sets it to 0, so every Exit Try that leaves
        ' it alone reports failure to the caller.
        Dim RtnVal As Integer = -255
        Dim sSql As String = ""
        Dim errNo As Com01Def.Com01Err
        Dim dsKoumoku As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '------------------------------------------------------------------------------------------------------
            ' ログインユーザを条件としてスキップテーブルを読み込む
            '------------------------------------------------------------------------------------------------------
            sSql = ""
            sSql = sSql & "SELECT"
            sSql = sSql & " A.* "
            sSql = sSql & "FROM"
            sSql = sSql & " C11_KOUMOKU AS A "
            sSql = sSql & "WHERE"
            sSql = sSql & " A.DEN_BNR_CD = '4' AND"
            ' Single quotes in the login user and company code are doubled, so the values stay
            ' inside the SQL string literals.
            sSql = sSql & " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            sSql = sSql & " A.SIYO_KBN = 1 AND"
            sSql = sSql & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsKoumoku = New DataSet
            ' Any nonzero code from ExecuteAdapter is handled below; only Com01Err.Inv leads to a
            ' second query, and every other code ends the method as a failure.
            errNo = gcnnMain.ExecuteAdapter(sSql, dsKoumoku, "")

            If errNo <> 0 Then
                If errNo = Com01Def.Com01Err.Inv Then
                    '------------------------------------------------------------------------------------------------------
                    ' ログインユーザが読み込めなかった時はブランクを条件としてスキップテーブルを読み込む
                    '------------------------------------------------------------------------------------------------------

                    '------------------------------------------------------------------------------------------------------
                    ' SQL
                    '------------------------------------------------------------------------------------------------------
                    sSql = ""
                    sSql = sSql & "SELECT"
                    sSql = sSql & " A.* "
                    sSql = sSql & "FROM"
                    sSql = sSql & " C11_KOUMOKU AS A "
                    sSql = sSql & "WHERE"
                    sSql = sSql & " A.DEN_BNR_CD = '4' AND"
                    ' RTRIM makes a TAN_CD made only of spaces count as blank, so a company-wide
                    ' default row matches whatever padding the column holds.
                    sSql = sSql & " RTRIM(A.TAN_CD) = '' AND"
                    sSql = sSql & " A.SIYO_KBN = 1 AND"
                    sSql = sSql & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    dsKoumoku = New DataSet
                    errNo = gcnnMain.ExecuteAdapter(sSql, dsKoumoku, "")
                    If errNo <> 0 Then
                        ' When neither the user rows nor the blank-user rows come back, the method
                        ' returns 0 without changing any control, so every field keeps its normal
                        ' tab behaviour.
                        If errNo = Com01Def.Com01Err.Inv Then
                            RtnVal = 0
                            Exit Try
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

            ' Only the first table is read; it is the one ExecuteAdapter filled from the single
            ' SELECT.
            With dsKoumoku.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' A row acts only when CHECK_FL is 1. A null CHECK_FL makes CInt throw, which
                    ' ends in the Catch block with -255.
                    If CInt(.Rows(i)("CHECK_FL")) = 1 Then
                        ' KOUMOKU is trimmed before matching, so padded values still match. Names
                        ' with no Case below are ignored without error.
                        Select Case Trim(CStr(.Rows(i)("KOUMOKU")))
                            Case "DEN_YMD"
                                txtDenYmd.TabStop = False
                            Case "NOUKI_YMD"
                                txtNoukiYmd.TabStop = False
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

                            ' The cash/credit choice is one logical item made of three radio
                            ' buttons, so all three leave the tab order. The flag records the skip
                            ' for code that handles that group.
                            Case "GENKAKE_FL"
                                radGenkakeFl_Kake.TabStop = False
                                radGenkakeFl_Cash.TabStop = False
                                radGenkakeFl_Mae.TabStop = False
                                m_IsSkip_GenkakeFl = True
                            Case "MEMO"
                                btnMemo.TabStop = False

                                'Spread
                            Case "DENKU_CD"
                                ' Grid fields are not given TabStop; their IsSkip entry in
                                ' m_SpdInfo is set instead and read wherever the grid moves
                                ' between cells.
                                m_SpdInfo.Fld(fldId.DENKU_CD).IsSkip = True
                            Case "SYUKKA_FL"
                                m_SpdInfo.Fld(fldId.SYUKKA_FL).IsSkip = True
                            Case "HIN_NM1"
                                m_SpdInfo.Fld(fldId.HIN_NM1).IsSkip = True
                            Case "KIKAKU"
                                m_SpdInfo.Fld(fldId.KIKAKU).IsSkip = True
                            Case "SOUKO_CD"
                                m_SpdInfo.Fld(fldId.SOUKO_CD).IsSkip = True
                            Case "LOT_NO"
                                m_SpdInfo.Fld(fldId.LOT_NO).IsSkip = True
                            ' The detail-level delivery date is stored under the prefixed key
                            ' MEI_NOUKI_YMD, which keeps it apart from the header NOUKI_YMD
                            ' handled above, yet it maps to the grid field NOUKI_YMD.
                            Case "MEI_NOUKI_YMD"
                                m_SpdInfo.Fld(fldId.NOUKI_YMD).IsSkip = True
                            Case "SELL_BY_YMD"
                                m_SpdInfo.Fld(fldId.SELL_BY_YMD).IsSkip = True
                            Case "IRI_SUR"
                                m_SpdInfo.Fld(fldId.IRI_SUR).IsSkip = True
                            Case "CASE_SUR"
                                m_SpdInfo.Fld(fldId.CASE_SUR).IsSkip = True
                            Case "G_TANKA_FL"
                                m_SpdInfo.Fld(fldId.G_TANKA_FL).IsSkip = True
                            Case "TANKA_FL"
                                m_SpdInfo.Fld(fldId.TANKA_FL).IsSkip = True
                            Case "JUR"
                                m_SpdInfo.Fld(fldId.JUR).IsSkip = True
                            Case "SUR"
                                m_SpdInfo.Fld(fldId.SUR).IsSkip = True
                            Case "TANI_NM"
                                m_SpdInfo.Fld(fldId.TANI_NM).IsSkip = True
                            Case "GENTANKA"
                                m_SpdInfo.Fld(fldId.GENTANKA).IsSkip = True
                            Case "TANKA"
                                m_SpdInfo.Fld(fldId.TANKA).IsSkip = True
                            ' GENKA maps to the GEN_ZEIOFF grid field, not to a field named GENKA.
                            Case "GENKA"
                                m_SpdInfo.Fld(fldId.GEN_ZEIOFF).IsSkip = True
                            Case "KIN"
                                m_SpdInfo.Fld(fldId.KIN).IsSkip = True
                            Case "GAI_TANKA"
                                m_SpdInfo.Fld(fldId.GAI_TANKA).IsSkip = True
                            Case "GAI_KIN"
                                m_SpdInfo.Fld(fldId.GAI_KIN).IsSkip = True
                            Case "SIRSK_CD"
                                m_SpdInfo.Fld(fldId.SIRSK_CD).IsSkip = True
                            ' One BIKOU setting skips both remark columns, BIKOU and BIKOU2.
                            Case "BIKOU"
                                m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True
                                m_SpdInfo.Fld(fldId.BIKOU2).IsSkip = True
                            Case "CHECK_MK"
                                m_SpdInfo.Fld(fldId.CHECK_MK).IsSkip = True
                            Case "KAZEI_CD"
                                m_SpdInfo.Fld(fldId.KAZEI_CD).IsSkip = True

                            ' These two keys go back to ordinary header text boxes after the grid
                            ' keys.
                            Case "IKKATUZEI"
                                txtZeiSum.TabStop = False
                            Case "NEBIKI"
                                txtNebiki.TabStop = False
                        End Select
                    End If
                Next i
            End With

            RtnVal = 0
        Catch ex As Exception
            Dim tr As StackTrace = New StackTrace()
            ' Frame 0 of a StackTrace built here is the running method, so the message names this
            ' class and function after the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & tr.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & tr.GetFrame(0).GetMethod().Name
        Finally
            ' Errors raised while disposing are swallowed, so they can neither replace the result
            ' nor hide the original error message.
            Try
                If Not dsKoumoku Is Nothing Then
                    dsKoumoku.Dispose()
                    dsKoumoku = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return RtnVal
    End Function
    ''' <summary>
    ''' ヘッダ部のパネルを縮小する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' ctl1 and ctl2 are only used as loop variables in the loops below.
        Dim RtnVal As Integer = -255
        Dim ctl1 As New Control
        Dim ctl2 As New Control
        Dim bExistCtlInPan As Boolean
        Dim iPnlHeight As Integer = 0

        Try
            PO_ErrMsg = ""

            ' Visibleプロパティ戻し
            For Each ctl1 In Me.pnlHd.Controls
                ' The exact type name is compared, so a control derived from Panel under another
                ' class name is neither hidden nor measured here.
                If ctl1.GetType.Name = "Panel" Then
                    bExistCtlInPan = False
                    For Each ctl2 In ctl1.Controls
                        ' One visible child is enough to keep the panel shown, so the inner loop
                        ' stops at the first one.
                        If ctl2.Visible = True Then bExistCtlInPan = True : Exit For
                    Next
                    ' A panel with no child controls at all also counts as having nothing visible
                    ' and is hidden.
                    If bExistCtlInPan = False Then
                        ctl1.Visible = False        ' パネル内の見えているコントロールがない時は、パネルの非表示
                    Else
                        ctl1.Visible = True
                    End If
                End If
            Next

            ' 高さの計算（Visibleプロパティ戻した後）
            For Each ctl1 In Me.pnlHd.Controls
                If ctl1.GetType.Name = "Panel" And ctl1.Visible = True Then
                    With ctl1
                        ' Example: visible panels at Top 0 with Height 30 and at Top 30 with
                        ' Height 25 give bottoms of 30 and 55, so iPnlHeight becomes 55.
                        If .Top + .Height > iPnlHeight Then
                            iPnlHeight = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' The 37 added pixels sit on top of the panels' lowest edge, so the 55 above gives a
            ' group height of 92. With no visible panel the group shrinks to 37.
            Me.grpHd.Height = iPnlHeight + 37

            RtnVal = 0
        Catch ex As Exception
            Dim tr As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & tr.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & tr.GetFrame(0).GetMethod().Name
        End Try
        Return RtnVal
    End Function
    ''' <summary>
    '''   海外用コントロールの表示状態を設定する
    ''' </summary>
    ''' <param name="PI_GaikokuFl">Soto :海外</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim iHeight As Integer
        Dim bGaikokuFl As Boolean
        Dim imMode As ImeMode

        Try
            PO_ErrMsg = ""
            ' Only the Soto value counts as overseas; every other value of the flag gives the
            ' domestic layout.
            bGaikokuFl = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            'パネルの表示設定（Panelコントロールのみ）
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel = True Then
                    ' Only panels whose Tag reads 海外 are switched. Panels with any other Tag, or
                    ' none, keep their current Visible value.
                    Select Case CStr(ctl.Tag)
                        Case "海外"
                            ctl.Visible = bGaikokuFl
                    End Select
                End If
            Next

            'スプレッドの外貨単価列の表示設定
            With m_SpdInfo.Fld(fldId.GAI_TANKA)
                ' The foreign-currency unit price column is shown only for overseas entry, using
                ' the column index stored in m_SpdInfo for GAI_TANKA.
                Me.spd1_Main.Columns(.Retu).Visible = bGaikokuFl
            End With

            'IMEモードを全角にする場合
            imMode = If(bGaikokuFl = True, ImeMode.Off, ImeMode.Hiragana)
            txtNounyuNm1.ImeMode = imMode
            txtNounyuNm2.ImeMode = imMode

            txtAdr1.ImeMode = imMode
            txtAdr2.ImeMode = imMode
            txtAdr3.ImeMode = imMode
            txtAdr4.ImeMode = imMode
            txtNounyuGotantou.ImeMode = imMode

            txtGotantou.ImeMode = imMode
            txtKenmei.ImeMode = imMode

            txtTekiNm1.ImeMode = imMode
            txtTekiNm2.ImeMode = imMode

            'Heightプロパティ
            iHeight = 0
            ' This measurement uses TypeOf, so classes derived from Panel are counted. It also
            ' does not hide panels whose children are all hidden, unlike ShrinkHeaderPanel.
            For Each ctl As Control In Me.pnlHd.Controls
                If TypeOf ctl Is Panel = True Then
                    If ctl.Visible = True Then
                        With ctl
                            If .Top + .Height > iHeight Then
                                iHeight = .Top + .Height
                            End If
                        End With
                    End If
                End If
            Next

            ' Same sizing rule as ShrinkHeaderPanel: the lowest visible bottom edge plus 37.
            Me.grpHd.Height = iHeight + 37

            'パネルグループの高さを設定
            m_grpHdHeight = Me.grpHd.Height

            ' m_grpHdHeight is stored only here, so a later call to ShrinkHeaderPanel changes
            ' grpHd.Height but leaves this saved value unchanged.
            RtnVal = 0
        Catch ex As Exception
            Dim tr As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & tr.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & tr.GetFrame(0).GetMethod().Name
        End Try
        Return RtnVal
    End Function
#End Region
End Class
