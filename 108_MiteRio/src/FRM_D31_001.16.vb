' Covers part of the supplier-slip entry form: going back from detail entry to key entry,
' resetting per-slip working state, choosing the date display format and validating the header
' before a new slip's details are entered. SubModeInit moves m_Mode from a second stage back to
' its first stage and then sets focus on a key control. HensuuClear_On_DataInput empties the grid,
' the floating editor and the totals holders before new data is loaded. ErrCheck_Add_1 checks the
' slip number and finds the supplier either from the typed code or from an order slip. It then
' copies the supplier's settings into m_Target and m_FK08SirTnkArg, and builds m_SirNew from the
' order or received order. Unexpected exceptions become a message of the exception text plus the
' failing class and method name.
Option Strict Off
Imports ADODB

Imports MiteRio.Com01
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports JPNCALENDAR

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "変数宣言"

    '-------------------------------------------------------------------------------
    ' クラス内共通変数
    '-------------------------------------------------------------------------------
    'データビューの内容修正用
    '-------------------------------------------------------------------------------
    ' 画面の状態を表すモード (MyMode)
    '-------------------------------------------------------------------------------

    'クラス内共通（参照渡し用）

    '仕入先の情報
    '採番制御データ 

    '再計算用の税科目明細退避

    '単価取得関数用のパラメータ

#End Region

    ''' <summary>
    ''' Steps the screen back one stage: Add_2 to Add_1, Edit_2 to Edit_1 and Delete_2 to Delete_1.
    ''' In any other mode nothing changes, and the Finally block just moves focus to the next
    ''' control in pnlHd.
    ''' </summary>
    Private Sub SubModeInit()
        Dim sErrMsg As String = ""
        Dim FocusCtl As Control = Nothing

        Try

            Select Case m_Mode
                Case MyMode.Add_2   '新規入力モード・２：明細入力中

                    'YesNoダイアログの表示
                    If btnF5.Enabled Then
                        ' The discard prompt appears only while btnF5 is enabled. Otherwise the
                        ' mode changes without asking.
                        If MessageBox.Show("入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？", C_GAMEN_NAME _
                                            , MessageBoxButtons.YesNo _
                                            , MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            ' Exit Sub inside Try still runs Finally, so a No answer keeps the
                            ' mode but focus still moves to the next control in the header panel.
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Add_1)

                    ' When slip numbers are typed by hand (Nyuryoku), focus returns to the slip
                    ' number. Otherwise it goes to the order number, then the received-order
                    ' number, then the supplier code, whichever is the first one that is a tab
                    ' stop.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtl = txtDenNo
                    Else
                        If txtHtuNo.TabStop = True Then
                            FocusCtl = txtHtuNo
                        ElseIf txtJyuNo.TabStop = True Then
                            FocusCtl = txtJyuNo
                        Else
                            FocusCtl = txtSirskCd
                        End If
                    End If

                Case MyMode.Edit_2   '訂正モード・２：明細入力中

                    'YesNoダイアログの表示
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME _
                                            , MessageBoxButtons.YesNo _
                                            , MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    SubChangeMode(MyMode.Edit_1)

                    FocusCtl = txtDenNo

                    '自動検索なら伝票検索を表示
                    If m_bAutoDenpyoBox Then
                        ' Simulates an F4 key press on the slip number box, so the slip search
                        ' opens at once when m_bAutoDenpyoBox is set.
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

                Case MyMode.Delete_2 '削除モード・２：数量入力中

                    ' Unlike add and edit, delete mode goes back without a discard confirmation.
                    SubChangeMode(MyMode.Delete_1)

                    FocusCtl = txtDenNo

                    '自動検索なら伝票検索を表示
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                ' Frame 0 of a stack trace created inside the catch block is this method, so the
                ' message names this class and method after a blank line.
                sErrMsg = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) _
                        + .GetFrame(0).GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) _
                        + .GetFrame(0).GetMethod.Name
            End With
        Finally
            ' Focus is set in Finally so it also happens after an early exit or an exception. A
            ' failure while focusing is ignored so the error message below is still shown.
            Try
                If Not (FocusCtl Is Nothing) AndAlso FocusCtl.Enabled Then
                    FocusCtl.Focus()
                Else
                    ' Used when no target was chosen or the chosen control is disabled.
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new slip. It re-enables the header and cash/credit panels, clears
    ''' the modified flags of the key, header and total panels, and drops the current grid cell and
    ''' editor. It also removes all detail rows and resets the permission, new-slip, saved tax-line,
    ''' totals and per-rate totals holders.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        Dim sErrMsg As String = ""
        Try
            'ハードコード
            Call SetChildCtrlEnabled(pnlHd, True)
            Call ChangeEnabled_Panel(pnlGenkakeFl, True)
            txtZeiSum.Enabled = True

            Call InitChildCtrlModified(New Control() _
                                                {pnlKey _
                                                , pnlHd _
                                                , pnlBd_Total _
                                                })

            ' -1 for both row and column means no grid cell is current. The editor is hidden
            ' before its reference is released so it does not remain visible over the grid.
            m_curRow = -1
            m_curCol = -1
            If Not m_curEditor Is Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' A RowCount of 0 removes every detail row.
            spd1_Main.RowCount = 0

            Call m_GamenKyoka.Initialize()
            Call m_SirNew.Initialize()
            Call m_TaxLineOldData.Clear()
            Call m_BdTotal.Initialize()
            Call g_TotalByZeirit.Clear()

            ' Turns copy-add mode off so the next slip starts as a plain new entry.
            m_bCopyAddExMode = False
            Call FK03HtuMei.EndSansyo()
        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                sErrMsg = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) _
                        + .GetFrame(0).GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) _
                        + .GetFrame(0).GetMethod.Name
            End With
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' PI_SimeTypeの値を判定し、伝票日付・締日の表示書式を設定する
    ''' </summary>
    ''' <param name="PI_SimeType">FKDef.genmSimeType</param>
    ''' <remarks></remarks>
    Private Sub SetHdDateDisplayFormat(PI_SimeType As FKDef.genmSimeType)

        ' The fields are cleared first so that AddRange replaces the format instead of adding to
        ' it. The Syu closing type shows the weekday in parentheses after the date; every other
        ' type shows the date only.
        Call txtDenYmd.DisplayFields.Clear()
        Call txtSimeYmd.DisplayFields.Clear()

        If PI_SimeType = FKDef.genmSimeType.Syu Then
            Call txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
            Call txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            Call txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd")
            Call txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
        End If


    End Sub

    ''' <summary>
    ''' モード別 入力チェック
    ''' </summary>
    ''' <param name="PO_FocusCtl">発見したエラー項目（なければnothing）</param>
    ''' <param name="PO_ErrMsg">発見したエラーメッセージ（なければ""）</param>
    ''' <returns>0:エラーなし
    '''          0以外:エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, _
                                   ByRef PO_ErrMsg As String) As Int32
        ' -255 stays the result on every GoTo exit and on an exception. Only reaching the end sets
        ' Ok, so any other value means the check failed.
        Dim RtnVal As Int32 = -255

        Dim Work As Int32
        Dim udtSirHd As New List(Of CLS_D31_Sir.gtypSirHd)
        Dim udtHtuHd As New CLS_D21_Htu.gtypHtuHd
        Dim udtJyuHd As New CLS_D06_Jyu.gtypJyuHd

        Try
            ' Outputs are reset first, so a passing check leaves Nothing and an empty message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)


            '伝票番号チェック（手入力の場合）
            If Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                '伝票ナンバーを入力したか？
                If Me.txtDenNo.Text = "" Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo ErrCheck_Add_1_Exit
                End If

                ' 999999999 is refused because, as the message states, the system uses it as the
                ' slip number for consumption-tax slips.
                If CType(Me.txtDenNo.Text, Int32) = 999999999 Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" + vbCrLf _
                                & "他の番号を入力して下さい。"
                    GoTo ErrCheck_Add_1_Exit
                End If

                '既に存在している伝票Noか？
                With Me.m_clsSir.m_Joken
                    ' Setting both the From and To bounds to the typed number turns the range
                    ' search into an exact-number lookup.
                    .Initialize()
                    .DenNo_Fr = Me.txtDenNo.Text
                    .DenNo_To = Me.txtDenNo.Text
                End With

                Work = Me.m_clsSir.GetDenpyoLst(udtSirHd, PO_ErrMsg, True)
                ' Inv (not found) passes silently. Ok (found) only warns, and the prompt defaults
                ' to No. Any other result fails with whatever message the search left in
                ' PO_ErrMsg.
                Select Case Work
                    Case Com01Def.Com01Err.Inv
                        '検索の結果、0件なら何もしない
                    Case Com01Def.Com01Err.Ok
                        '入力した伝票Noのデータが存在したためワーニングとする

                        If MessageBox.Show("入力された伝票Noは既に存在していますが、" + vbCrLf _
                                            + "この伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME _
                                            , MessageBoxButtons.YesNo _
                                            , MessageBoxIcon.Question _
                                            , MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                            ' Declining fails the check with focus on the slip number; no message
                            ' is set here.
                            PO_FocusCtl = Me.txtDenNo
                            GoTo ErrCheck_Add_1_Exit
                        End If

                    Case Else
                        GoTo ErrCheck_Add_1_Exit
                End Select
            End If

            ' HDATA_NO = 0 means no order number was given, so the supplier comes from the typed
            ' code. A nonzero value means the order slip supplies both the supplier and the detail
            ' lines.
            If Me.m_Target.HDATA_NO = 0 Then

                '発注Noの指定なし

                '発注Noが必須なら入力エラーとする
                '発注Noが必須でないなら仕入先コードを検索する

                If FK01.gunySIR_HISSU_HTUNO = FKDef.genmKyokaKbn.Ari Then
                    '発注Noの入力チェック（必須の場合）

                    PO_FocusCtl = Me.txtHtuNo
                    ' When an order number is mandatory, its absence fails the check before any
                    ' supplier lookup.
                    PO_ErrMsg = "発注Noを入力して下さい。"
                    GoTo ErrCheck_Add_1_Exit

                Else
                    '仕入先コードの入力チェック（発注Noが必須でない場合）

                    If Me.txtSirskCd.Text = "" Then
                        PO_FocusCtl = Me.txtSirskCd
                        PO_ErrMsg = "仕入先コードを入力して下さい。"
                        GoTo ErrCheck_Add_1_Exit
                    End If

                    '仕入先コードから仕入先マスタを読む

                    Work = Me.GetSirskStruct(Me.txtSirskCd.Text, "", MstDef.defFindSiyoKbn.All)
                    If Work = 0 Then
                        '使用区分チェック
                        If Me.m_Sirsk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            PO_ErrMsg = "指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                                        "仕入先登録で使用区分の設定を変更して下さい。"
                            PO_FocusCtl = Me.txtSirskCd
                            GoTo ErrCheck_Add_1_Exit
                        End If

                        '問題なし
                    Else
                        PO_FocusCtl = Me.txtSirskCd
                        ' Only Inv gets its own message here; other failures keep the message the
                        ' lookup supplied.
                        If Work = Com01Def.Com01Err.Inv Then
                            PO_ErrMsg = "入力された仕入先コードは存在しません。"
                        End If
                        GoTo ErrCheck_Add_1_Exit
                    End If

                    '画面の表示も再読込した仕入先コードへ

                    Me.txtSirskCd.Text = Trim(Me.m_Sirsk.CD)
                    Me.txtSirskCd.Modified = False

                    '都度支払の場合「支払時外税」は選択不可
                    If Me.m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                        PO_FocusCtl = Me.cboTaxProcFl
                        PO_ErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。"
                        GoTo ErrCheck_Add_1_Exit
                    End If

                    With Me.m_Target
                        ' Example: with SeiqSoto and a supplier whose flag is Cash, GENKAKE_FL
                        ' becomes Kake. With any other flag, or any other tax setting, the
                        ' supplier's value is copied unchanged.
                        If .TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                            '税処理区分が支払時外税の場合は、現金取引は現金伝票にリダイレクトされるため掛取引固定となっている

                            If Me.m_Sirsk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                                .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                            Else
                                .GENKAKE_FL = Me.m_Sirsk.GENKAKE_FL
                            End If

                        Else
                            .GENKAKE_FL = Me.m_Sirsk.GENKAKE_FL
                        End If

                        .TUKA_CD = Me.m_Sirsk.TUKA_CD
                    End With

                    '単価取得の初期化
                    With Me.m_FK08SirTnkArg
                        ' Loads the unit-price lookup arguments from the supplier. DenUti tax
                        ' processing uses tax-inclusive prices (Komi); every other setting uses
                        ' tax-exclusive prices (Nuki).
                        .SIRSK_CD = Me.m_Sirsk.CD
                        .TKA_SYURUI = Me.m_Sirsk.TKA_SYURUI
                        .TKA_KAKE_RATE = Me.m_Sirsk.TKA_KAKE_RATE
                        If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            .ZeiType = FK08.FK08ZeiType.Komi
                        Else
                            .ZeiType = FK08.FK08ZeiType.Nuki
                        End If
                        .TAX_HSU_FL = Me.m_Sirsk.TAX_HSU_FL
                        .KNG_HSU_FL = Me.m_Sirsk.KNG_HSU_FL
                        .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
                    End With

                End If

                '伝票日付は初期値を再計算し、再表示
                Call ResetKjnDate(Me.m_KjnDate.DefaultDenYmd, False, True)

                ' Only when a received-order number is set are the new slip's details built here,
                ' by copying from that received order.
                If Me.m_Target.JDATA_NO <> 0 Then

                    '受注Noがある
                    '受注伝票を読み込み、仕入伝票に複写するデータを作成

                    Work = Me.m_clsJyu.GetOneDenpyo(Me.m_Target.JDATA_NO, udtJyuHd, PO_ErrMsg, False)

                    If Work <> 0 Then
                        PO_FocusCtl = Me.txtJyuNo
                        If Work = Com01Def.Com01Err.Inv Then
                            PO_ErrMsg = "入力された受注Noは存在しません。"
                        End If

                        GoTo ErrCheck_Add_1_Exit
                    End If

                    ' Inv from the conversion means, per the message, that the received order has
                    ' no lines to be purchased.
                    Work = Me.MakeSirData_From_JyuData(udtJyuHd, Me.m_SirNew, PO_ErrMsg)

                    If Work <> 0 Then
                        PO_FocusCtl = Me.txtJyuNo
                        If Work = Com01Def.Com01Err.Inv Then
                            PO_ErrMsg = "指定された受注伝票には、仕入対象となる明細がありません。"
                        End If

                        GoTo ErrCheck_Add_1_Exit
                    End If

                End If

            Else

                '発注Noが入力されている

                '発注Noをキーに再検索を行い、仕入先コード以下を取得
                Work = Me.m_clsHtu.GetOneDenpyo(Me.m_Target.HDATA_NO, udtHtuHd, PO_ErrMsg, False)

                ' The order slip is read again by number, so the supplier and the lines come from
                ' stored data rather than from the screen.
                If Work <> 0 Then
                    PO_FocusCtl = Me.txtHtuNo
                    If Work = Com01Def.Com01Err.Inv Then
                        PO_ErrMsg = "入力された発注Noは存在しません。"
                    End If
                    GoTo ErrCheck_Add_1_Exit
                End If

                '伝票日付は初期値を再計算し、再表示
                Call ResetKjnDate(Me.m_KjnDate.DefaultDenYmd, False, True)


                ' The supplier code is taken from the order header, so it replaces whatever code
                ' is on screen.
                Work = Me.GetSirskStruct(udtHtuHd.SIRSK_CD, "", MstDef.defFindSiyoKbn.All)
                If Work = 0 Then
                    '使用区分のチェック

                    If Me.m_Sirsk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                        PO_ErrMsg = "指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf & _
                                    "仕入先登録で使用区分の設定を変更して下さい。"
                        PO_FocusCtl = Me.txtHtuNo
                        GoTo ErrCheck_Add_1_Exit
                    End If

                    '問題なし
                Else
                    PO_FocusCtl = Me.txtHtuNo

                    ' Inv here means the order's supplier code is no longer in the supplier
                    ' master. This is reported as a system error that shows the code.
                    If Work = Com01Def.Com01Err.Inv Then
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                                    "指定発注伝票の仕入先コード（" & udtHtuHd.SIRSK_CD & "）が仕入先マスタから削除されているため、" & vbCrLf & _
                                    "処理を続行できません"
                    End If
                    GoTo ErrCheck_Add_1_Exit
                End If

                '画面の表示も再読込した仕入先コードへ
                Me.txtSirskCd.Text = Trim(Me.m_Sirsk.CD)
                Me.txtSirskCd.Modified = False

                '都度支払の場合「支払時外税」は選択不可
                If Me.m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                    PO_FocusCtl = Me.cboTaxProcFl
                    PO_ErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。"
                    GoTo ErrCheck_Add_1_Exit
                End If

                With Me.m_Target
                    ' Same cash-to-credit rule as the typed-code branch, but the starting value is
                    ' the order's GENKAKE_FL, not the supplier's.
                    If .TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto Then
                        '税処理区分が支払時外税の場合は、現金取引は現金伝票にリダイレクトされるため掛取引固定となっている

                        If udtHtuHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                        Else
                            .GENKAKE_FL = udtHtuHd.GENKAKE_FL
                        End If

                    Else
                        .GENKAKE_FL = udtHtuHd.GENKAKE_FL
                    End If

                    .TUKA_CD = Me.m_Sirsk.TUKA_CD
                End With

                '単価取得の初期化
                With Me.m_FK08SirTnkArg
                    .SIRSK_CD = Me.m_Sirsk.CD
                    .TKA_SYURUI = Me.m_Sirsk.TKA_SYURUI
                    .TKA_KAKE_RATE = Me.m_Sirsk.TKA_KAKE_RATE
                    If Me.m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If
                    .TAX_HSU_FL = Me.m_Sirsk.TAX_HSU_FL
                    .KNG_HSU_FL = Me.m_Sirsk.KNG_HSU_FL
                    .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
                End With

                ' Builds the new slip's lines from the order. Inv means every line of the order
                ' has already been received.
                Work = Me.MakeSirData_From_HtuData(udtHtuHd, Me.m_SirNew, PO_ErrMsg, Nothing)

                If Work <> 0 Then
                    PO_FocusCtl = Me.txtHtuNo
                    If Work = Com01Def.Com01Err.Inv Then
                        PO_ErrMsg = "指定された発注伝票は全行入荷済みです。"
                    End If
                    GoTo ErrCheck_Add_1_Exit
                End If

            End If

            ' Reached only when every check above has passed.
            RtnVal = Com01Def.Com01Err.Ok

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                ' An exception returns -255 with a message naming this method; PO_FocusCtl keeps
                ' whatever value it had when the exception was raised.
                PO_ErrMsg = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                    .GetFrame(0).GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + _
                    .GetFrame(0).GetMethod.Name
            End With
        End Try

' Shared exit for all failed checks; RtnVal is still -255 when this label is reached through GoTo.
ErrCheck_Add_1_Exit:
        Return RtnVal

    End Function

End Class
