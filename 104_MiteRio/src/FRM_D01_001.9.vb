' Screen-setup routines for the header area and the detail spread grid. One hides header
' sub-panels that hold no visible controls and fits the header group box to the panels left. One
' switches off spread columns for the warehouse and pack-quantity features when the FK01 settings
' do not allow them. One reads C11_KOUMOKU skip rows, first for the signed-in user and otherwise
' for the company-wide blank-user rows, and then takes the named controls out of the tab order or
' flags grid fields as skipped. Each returns RTN_ERR until it finishes and puts the reason in
' PO_ErrMsg, and they change shared form state such as m_SpdInfo.Fld flags and TabStop.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '2022/12/22 ソースの見通しを良くする為Subをregionで囲む作成
#Region "初期処理＆終了処理Sub"

#End Region

#Region "初期設定（画面）Sub"


    '***********************************************************************************
    '   機能    : ヘッダーパネルの高さを変更する
    '
    '   説明    : 
    '
    '
    '
    '
    '   注意    : 
    '
    '
    '***********************************************************************************
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer


        ' The result starts as RTN_ERR, so both an exception and any early exit report failure;
        ' only the last statement in the Try sets RTN_OK.
        ShrinkHeaderPanel = RTN_ERR
        Dim ctl As New Windows.Forms.Control
        Dim pnl As New Windows.Forms.Control
        Dim bl_IsVisible As Boolean
        ' If no panel stays visible, this stays 0 and the header group box is sized to 37.
        Dim iMAXbottom As Integer = 0

        Try

            PO_ErrMsg = ""

            '可視コントロールを持たないパネルを非表示化
            For Each ctl In pnlHd.Controls
                ' The match is on the exact runtime type name, so only direct Panel instances are
                ' examined; other child controls of pnlHd are left as they are.
                If ctl.GetType.Name = "Panel" Then
                    bl_IsVisible = False
                    For Each pnl In ctl.Controls
                        ' One visible child is enough to keep the panel, so the scan stops at the
                        ' first one found.
                        If pnl.Visible = True Then
                            bl_IsVisible = True
                            Exit For
                        End If
                    Next

                    If bl_IsVisible = False Then
                        ' The panel is set explicitly both ways, so a panel hidden by an earlier
                        ' call is shown again once one of its children becomes visible.
                        ctl.Visible = False
                    Else
                        ctl.Visible = True
                    End If

                End If
            Next

            '可視コントロールの最大下縁座標を算出
            For Each ctl In pnlHd.Controls
                ' This runs only after the first loop, so it measures the visibility that loop
                ' just decided. Both operands of And are evaluated, which is harmless here.
                If ctl.GetType.Name = "Panel" And ctl.Visible = True Then
                    With ctl
                        ' Bottom edge = Top + Height. For example, panels at Top 10/Height 40 and
                        ' Top 60/Height 30 give 50 and 90, so iMAXbottom becomes 90 and
                        ' grpHd.Height becomes 127.
                        If .Top + .Height > iMAXbottom Then iMAXbottom = .Top + .Height
                    End With
                End If
            Next

            'パネル高さを変更
            grpHd.Height = iMAXbottom + 37

            'システム領域-20100420-------------------------------------->>>>>
            '戻り値設定
            ShrinkHeaderPanel = RTN_OK
            'システム領域-20100420--------------------------------------<<<<<


        Catch exc As Exception
            '例外が発生した時の処理
            Dim st = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' function name after the exception text.
            PO_ErrMsg = exc.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

    '***********************************************************************************
    '   機能    : S26_KOUMOKU（機能特化設定用テーブル）による画面設定
    '
    '   説明    : 
    '
    '
    '
    '
    '   注意    : 
    '
    '
    '***********************************************************************************
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' The function stays RTN_ERR unless the whole With block runs without an exception.
        DispSetting_By_DenpyoKinou = RTN_ERR

        Try

            PO_ErrMsg = ""

            With m_SpdInfo
                ' The column header of spread field 6 is replaced with the title text held in
                ' FK01.gstrKIKAKU_TITLE, whatever the feature flags are.
                spd1_Main.ColumnHeader.Cells(.Fld(6).Dan, .Fld(6).Retu).Value = FK01.gstrKIKAKU_TITLE '列ヘッダーの変更

                '倉庫
                If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                    ' When warehouse use is not Ari, field 28 gets IsYuko, IsDisp and IsSkip
                    ' cleared or set and its header blanked. Fields 27 and 33 only lose IsYuko,
                    ' and their display and skip flags are left unchanged.
                    .Fld(28).IsYuko = False
                    .Fld(28).IsDisp = False
                    .Fld(28).IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Fld(28).Dan, .Fld(28).Retu).Value = ""

                    .Fld(27).IsYuko = False
                    .Fld(33).IsYuko = False
                End If

                '入数・ケース数
                If FK01.gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Ari Then
                    ' When pack-quantity and case use is not Ari, fields 9 and 10 are both turned
                    ' off the same way and their column headers are blanked.
                    .Fld(9).IsYuko = False
                    .Fld(9).IsDisp = False
                    .Fld(9).IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Fld(9).Dan, .Fld(9).Retu).Value = ""

                    .Fld(10).IsYuko = False
                    .Fld(10).IsDisp = False
                    .Fld(10).IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Fld(10).Dan, .Fld(10).Retu).Value = ""

                End If

            End With

            DispSetting_By_DenpyoKinou = RTN_OK

        Catch exc As Exception
            '例外が発生した時の処理
            Dim st = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exc.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

    End Function


    '***********************************************************************************
    '   機能    : C11_KOUMOKU（項目スキップテーブル）によるスキップ設定
    '
    '   説明    : ログインユーザーでの設定があればその設定によるが、
    '             無い場合はユーザー全体で指定の設定のままとする
    '
    '
    '
    '
    '   注意    : 
    '
    '
    '***********************************************************************************
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        ' The function reports failure unless the rows are read and applied, or unless no shared
        ' settings exist at all.
        SkipSetting_By_C11_KOUMOKU = RTN_ERR

        Dim iRtn As Integer
        Dim ds_Dummy As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Dim SQL As String = ""
            SQL &= "SELECT"
            SQL &= " A.* "
            SQL &= "FROM"
            SQL &= " C11_KOUMOKU AS A "
            SQL &= "WHERE"
            SQL &= " A.DEN_BNR_CD = 'C' AND"
            ' Quotes in the user and company codes are doubled so the values stay inside the SQL
            ' string literals.
            SQL &= " A.TAN_CD = '" & Replace(gstrInpMan, "'", "''") & "' AND"
            SQL &= " A.SIYO_KBN = 1 AND"
            SQL &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds_Dummy = New DataSet

            iRtn = gcnnMain.ExecuteAdapter(SQL, ds_Dummy, "")
            ' An Inv result from the user-specific query is the only code that leads to the
            ' shared-settings query; any other non-Ok code is a read failure.
            If iRtn <> Com01Def.Com01Err.Ok Then
                If iRtn = Com01Def.Com01Err.Inv Then

                    SQL = ""
                    SQL &= "SELECT"
                    SQL &= " A.* "
                    SQL &= "FROM"
                    SQL &= " C11_KOUMOKU AS A "
                    SQL &= "WHERE"
                    SQL &= " A.DEN_BNR_CD = 'C' AND"
                    ' The fallback reads rows whose TAN_CD is blank after trailing spaces are
                    ' trimmed, meaning the company-wide settings. It runs only when the user has
                    ' none, so user rows and shared rows are never combined.
                    SQL &= " RTRIM(A.TAN_CD) = '' AND"
                    SQL &= " A.SIYO_KBN = 1 AND"
                    SQL &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    ' A fresh DataSet keeps the fallback rows apart from anything left by the
                    ' first query, because only Tables(0) is read later.
                    ds_Dummy = New DataSet

                    iRtn = gcnnMain.ExecuteAdapter(SQL, ds_Dummy, "")
                    If iRtn <> Com01Def.Com01Err.Ok Then
                        If iRtn = Com01Def.Com01Err.Inv Then
                            '共通項目スキップの設定がテーブルに格納されていない
                            SkipSetting_By_C11_KOUMOKU = RTN_OK
                            ' With neither user nor shared rows, the method succeeds and leaves
                            ' every TabStop and IsSkip as it was.
                            Exit Function
                        Else
                            ' Any other result code from the fallback query is a failure, and the
                            ' result stays RTN_ERR.
                            PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                            Exit Function
                        End If
                    End If
                Else
                    ' Any other failure of the first query also returns RTN_ERR without trying the
                    ' shared rows.
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            Dim Ir As Integer
            ' Whichever query succeeded, its rows are in Tables(0), and each row is applied in the
            ' order returned.
            For Ir = 0 To ds_Dummy.Tables(0).Rows.Count - 1
                ' Only CHECK_FL = 1 has an effect, and rows with other values are ignored. A null
                ' CHECK_FL makes CInt throw, which ends in the Catch with RTN_ERR.
                Select Case CInt(ds_Dummy.Tables(0).Rows(Ir).Item("CHECK_FL"))

                    'VSopLiteにより無条件にスキップ
                    Case 1

                        ' KOUMOKU is trimmed so padded column values still match, and names with
                        ' no Case are ignored.
                        Select Case Trim(CStr(ds_Dummy.Tables(0).Rows(Ir).Item("KOUMOKU")))

                            'オペレータ変更可不可によりスキップ 「起動毎に変化する項目の設定」項番５
                            Case "DEN_YMD" : Me.txtDenYmd.TabStop = False

                            '未確定状態 「入力画面起動時に設定する項目のスキップ」「起動毎に変化する項目の設定」項番２
                            Case "MIT_STATE" : Me.radMitState_Kari.TabStop = False : Me.radMitState_Mit.TabStop = False : Me.radMitState_Sit.TabStop = False : Me.m_IsSkip_MitState = True

                            '受注確度 '2020/05/15 売上FKH_D01_002よりコピー
                            Case "JYU_KAKUDO" : Me.txtJyuKakudo.Tabstop = False

                            '担当者 「入力画面起動時に設定する項目のスキップ」「入力後変更できない項目のスキップ」項番１
                            Case "TAN_CD" : Me.txtTanCd.TabStop = False

                            '納入者
                            Case "NOUNYU_CD" : Me.txtNounyuCd.TabStop = False
                            ' Header fields are skipped by clearing TabStop; the control stays
                            ' visible and enabled but is passed over by the Tab key.
                            Case "NOUNYU_NM1" : Me.txtNounyuNm1.TabStop = False
                            Case "NOUNYU_NM2" : Me.txtNounyuNm2.TabStop = False
                            Case "POST_NO" : Me.txtPostNo.TabStop = False
                            Case "ADR1" : Me.txtAdr1.TabStop = False
                            Case "ADR2" : Me.txtAdr2.TabStop = False
                            Case "TELNO" : Me.txtTelNo.TabStop = False
                            Case "FAXNO" : Me.txtFaxNo.TabStop = False 'ADD 2016/07/01
                            'ADD 2020/04/07 START -------------------------------------------------------------------------------
                            Case "ADR3" : Me.txtAdr3.Tabstop = False
                            Case "ADR4" : Me.txtAdr4.Tabstop = False
                            Case "NOUNYU_GOTANTOU" : Me.txtNounyuGotantou.TabStop = False
                                'ADD 2020/04/07 END ---------------------------------------------------------------------------------
                            Case "TIKU_CD" : Me.txtTikuCd.TabStop = False
                            '後担当者
                            Case "GOTANTOU" : Me.txtGotantou.TabStop = False
                            '件名
                            Case "KENMEI" : Me.txtKenmei.TabStop = False
                            '納入期限 '2020/05/15　売上FKH_D01_002よりコピー
                            Case "NOUNYUKIGEN_CD" : Me.txtNounyuKigenCd.Tabstop = False
                            Case "NOUNYUKIGEN_NM" : Me.txtNounyuKigenNm.Tabstop = False
                            '取引区分 '2020/05/15 売上FKH_D01_002よりコピー
                            Case "TORIHIKI_CD" : Me.txtTorihikiCd.Tabstop = False
                            Case "TORIHIKI_NM" : Me.txtTorihikiNm.TabStop = False
                            '納入場所
                            Case "NOUNYUBASYO_CD" : Me.txtNounyuBasyoCd.TabStop = False
                            Case "NOUNYUBASYO_NM" : Me.txtNounyuBasyoNm.Tabstop = False
                            '有効期限
                            Case "YUKOKIGEN_CD" : Me.txtYukoKigenCd.Tabstop = False
                            Case "YUKOKIGEN_NM" : Me.txtYukoKigenNm.Tabstop = False
                            '出荷方法
                            Case "SHIP_VIA" : Me.btnShipVia.TabStop = False
                            '船名略称
                            Case "VESSEL_NAME_TITLE" : Me.cboVesselNameTitle.TabStop = False
                            '船名
                            Case "VESSEL_NAME" : Me.btnVessel.TabStop = False
                            '通貨
                            Case "TUKA_CD" : Me.cboTuka.TabStop = False
                            Case "RATE" : Me.txtRate.TabStop = False
                            '摘要
                            Case "TEKI_CD" : Me.txtTekiCd.TabStop = False
                            Case "TEKI_NM1" : Me.txtTekiNm1.TabStop = False
                            Case "TEKI_NM2" : Me.txtTekiNm2.TabStop = False
                            '「起動毎に変化する項目の設定」項番４ メモボタン
                            Case "MEMO" : Me.btnMemo.TabStop = False

                                '行項目--------
                            Case "DENKU_CD" : Me.m_SpdInfo.Fld(2).IsSkip = True '伝票区分
                            ' Grid fields are skipped through m_SpdInfo.Fld(n).IsSkip instead of
                            ' TabStop. The index is fixed per item name and not in name order, as
                            ' with JUR at 12 and SUR at 11.
                            Case "HIN_NM1" : Me.m_SpdInfo.Fld(5).IsSkip = True '品名１
                            Case "KIKAKU" : Me.m_SpdInfo.Fld(6).IsSkip = True '品名２(規格)
                            Case "G_TANKA_FL" : Me.m_SpdInfo.Fld(7).IsSkip = True '提示単価フラグ
                            Case "TANKA_FL" : Me.m_SpdInfo.Fld(8).IsSkip = True '単価フラグ
                            Case "IRI_SUR" : Me.m_SpdInfo.Fld(9).IsSkip = True '入数
                            Case "CASE_SUR" : Me.m_SpdInfo.Fld(10).IsSkip = True 'ケース数
                            Case "JUR" : Me.m_SpdInfo.Fld(12).IsSkip = True 'Ｊ数量
                            Case "SUR" : Me.m_SpdInfo.Fld(11).IsSkip = True '数量
                            Case "TANI_NM" : Me.m_SpdInfo.Fld(14).IsSkip = True '単位
                            Case "GENTANKA" : Me.m_SpdInfo.Fld(17).IsSkip = True '原単価
                            Case "GENKA" : Me.m_SpdInfo.Fld(18).IsSkip = True '原価
                            Case "TANKA" : Me.m_SpdInfo.Fld(19).IsSkip = True '単価
                            Case "KIN" : Me.m_SpdInfo.Fld(20).IsSkip = True '金額
                            ' The foreign-currency unit price maps to field 15 and the
                            ' foreign-currency amount to field 16.
                            Case "GAI_TANKA" '外貨用 2025.3.5
                                Me.m_SpdInfo.Fld(15).IsSkip = True
                            Case "GAI_KIN" : Me.m_SpdInfo.Fld(16).IsSkip = True '外貨用 2025.1.24
                            Case "SOUKO_CD" : Me.m_SpdInfo.Fld(27).IsSkip = True '倉庫
                            Case "SIRSK_CD" : Me.m_SpdInfo.Fld(25).IsSkip = True '仕入先
                            ' BIKOU sets two grid fields, 21 and 22, at once.
                            Case "BIKOU" : Me.m_SpdInfo.Fld(21).IsSkip = True : Me.m_SpdInfo.Fld(22).IsSkip = True '名称メモ
                            Case "KAZEI_CD" : Me.m_SpdInfo.Fld(24).IsSkip = True '課税区分
                            '2016/05/23 担当者中間オープン対応 追加
                            Case "CHECK_MK" : Me.m_SpdInfo.Fld(23).IsSkip = True '「確」
                            ' These two names act on footer text boxes through TabStop, not on
                            ' grid fields.
                            Case "IKKATUZEI" : Me.txtZeiSum.TabStop = False '一括税
                            Case "NEBIKI" : Me.txtNebiki.TabStop = False '値引

                        End Select

                End Select

            Next

            'システム領域-20100420-------------------------------------->>>>>
            '戻り値設定
            SkipSetting_By_C11_KOUMOKU = RTN_OK
            'システム領域-20100420--------------------------------------<<<<<


        Catch exc As Exception
            '例外が発生した時の処理
            Dim st = New StackTrace()
            ' Frame 0 names this method, so the message shows where the skip setting failed.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exc.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' The Finally runs on the early Exit Function paths as well. The inner Try keeps a
            ' disposal error from replacing the result or message already set.
            Try
                If Not ds_Dummy Is Nothing Then
                    ds_Dummy.Dispose()
                    ds_Dummy = Nothing
                End If
            Catch thisExc As Exception
            End Try
        End Try

    End Function


#End Region


End Class
