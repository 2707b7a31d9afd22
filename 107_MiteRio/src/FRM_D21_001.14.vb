' Runs the slip-entry form's help text and its first mode switches for new, edit and delete entry.
' ShowSetumei puts a help message in lblSetumei for whichever header control or grid cell has
' focus. SubModeAdd_1 and SubModeEdit_1 reset the key fields (slip number, order number, supplier)
' and supplier state, then call SubChangeMode. SubModeAdd_2 builds a new slip's header defaults
' from m_Sirsk and m_KjnDate, then fills the header, grid, footer and totals before switching to
' Add_2. It reads m_Sirsk, which SubModeAdd_1 clears, so it expects supplier data to have been
' loaded into m_Sirsk after that reset.
Imports MiteRio.FKDef

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001


    '***********
#Region "フィールド変数"

#End Region
    '***********

#Region "Spread列インデックス、商品情報のフィールド変数/定数定義"


#End Region

    ''' <summary>
    ''' Matches PI_CtrlName against the form's control names. Any name that is not listed goes to
    ''' the grid branch, which uses PI_Row and PI_Col, so those defaults of -1 matter only for grid
    ''' cells.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        ' The label is cleared first, so a control or column with no matching case, or one whose
        ' setting check fails, leaves the label blank instead of showing the previous text.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case txtHtuNo.Name '発注No
                lblSetumei.Text = "【発注No】新規時は自動採番されます。修正・削除時は対象の発注Noを入力します"
            Case txtJyuNo.Name '受注No
                lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません"
            Case txtSirskCd.Name '仕入先コード
                lblSetumei.Text = "【仕入先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            Case txtSirskNm1.Name, txtSirskNm2.Name '仕入先名１～２
                lblSetumei.Text = "【仕入先名１～２】仕入先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"
            Case cboTaxProcFl.Name '税処理区分
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です"
            Case txtNoukiYmd.Name '納入期日
                lblSetumei.Text = "【納入期日】発注日以降の日付のみ入力可能です。必須項目です"
            Case txtDenYmd.Name '発注日
                lblSetumei.Text = "【発注日】必須項目です"
            Case txtNoukiYmd.Name '納入期日
                lblSetumei.Text = "【納入期日】発注日以降の日付のみ入力可能です。必須項目です"
            Case txtTanCd.Name '担当者
                lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtGotantou.Name '先方担当者
                lblSetumei.Text = "【先方担当者】先方(仕入先)の担当者の名前を入力します"
            Case txtChokusoCd.Name '直送先コード
                lblSetumei.Text = "【直送先コード】任意項目です"
            Case txtChokusoNm1.Name, txtChokusoNm2.Name '直送先名１～２
                lblSetumei.Text = "【直送先名１～２】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtPostNo.Name '直送先〒
                lblSetumei.Text = "【直送先〒】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtAdr1.Name, txtAdr2.Name, txtAdr3.Name, txtAdr4.Name '直送先住所
                lblSetumei.Text = "【直送先住所】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtTelNo.Name '直送先TEL
                lblSetumei.Text = "【直送先TEL】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtFaxNo.Name '直送先FAX
                lblSetumei.Text = "【直送先FAX】直送先コード入力時にマスタの内容で自動設定されます"
            Case txtTikuCd.Name '地区
                lblSetumei.Text = "【地区】新規時は運用設定により仕入先の地区が初期設定されます"
            Case txtKenmei.Name '件名
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
            Case btnShipVia.Name 'Ship Via
                lblSetumei.Text = "【Ship Via】海外取引先の場合の運送方法を入力します"
            Case cboTuka.Name '通貨
                lblSetumei.Text = "【通貨】海外取引先の場合の決済通貨を選択します"
            Case txtRate.Name 'レート
                lblSetumei.Text = "【レート】選択した通貨の発注月のレートが自動設定されます"
            Case txtTekiCd.Name '摘要コード
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name '摘要名
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます"
                ' The help for the memo name gets a second line, joined with vbCrLf, about the
                ' "Terms" output for overseas suppliers.
                lblSetumei.Text &= vbCrLf & "  海外の仕入先の場合、海外文書の「Terms」に入力内容が出力されます"
            Case pnlGenkakeFl.Name '現掛区分
                lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります"
            Case btnMemo.Name 'メモ
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case lblFilePath.Name 'ファイルパス
                lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの見積書など）のパスです。参照ボタンから指定できます"
            Case btnFileSansyo.Name 'ファイル参照
                lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します"
            Case btnFileClear.Name 'ファイル　クリア
                lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします"
            Case chkDenchoUpload.Name '電帳アップロード
                lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします"
            Case txtZeiSum.Name '税額計
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"
            Case btnF5.Name 'F5
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name 'F6
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name 'F7
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name 'F8
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name 'F9
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name 'F10
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name 'F11
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
            Case btnF12.Name 'F12
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            ' Every control name not listed above falls through to here and is treated as a cell
            ' in the detail grid.
            Case Else
                Dim Col_No As Int32
                ' Turns the row and column into Col_No, which the Select below compares with fldId
                ' members. The help text therefore follows the logical field, whatever physical
                ' column it sits in.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, Col_No, 0)
                Select Case Col_No
                    '-----------------
                    ' 発注明細部
                    '-----------------
                    Case fldId.DelChk
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case fldId.DENKU_RM
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case fldId.NYUUKA_RM
                        lblSetumei.Text = "【入荷区分】発注数に対する仕入数の割合を、未納/一部/完納 として表示されます"
                    Case fldId.HIN_CD
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case fldId.HIN_NM1
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case fldId.KIKAKU
                        lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & FK01.gstrKIKAKU_TITLE & "が自動設定されます"
                    Case fldId.SOUKO_CD, fldId.SOUKO_RM 'F4=倉庫別在庫一覧,space=倉庫参照
                        ' Warehouse help appears only when the warehouse feature is enabled (Ari).
                        ' Otherwise the label stays empty from the clear at the top.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。 F4=倉庫別在庫一覧、space=倉庫参照"
                        End If
                    Case fldId.NOUKI_YMD
                        lblSetumei.Text = "【明細納期】ヘッダの納期が自動設定されますので、明細ごとに納期が異なる場合のみ訂正入力して下さい"
                    Case fldId.G_TANKA_FL
                        lblSetumei.Text = "【原単価区分】P=員数×単価、K=重量×単価、のいずれかを指定できます。この指定に応じて発注金額が自動計算されます"
                    Case fldId.IRI_SUR
                        ' Case-quantity help shows only when the case/inner-quantity feature is
                        ' enabled, as for the CASE_SUR column below.
                        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"
                        End If
                    Case fldId.CASE_SUR
                        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます"
                        End If
                    Case fldId.JUR
                        lblSetumei.Text = "【発注重量】原単価区分＝K の場合、重量×単価で金額が計算されます"
                    Case fldId.JUR_TANI_NM
                        lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"
                    Case fldId.SUR
                        lblSetumei.Text = "【発注数量】原単価区分＝P の場合、数量×単価で金額が計算されます"
                    Case fldId.TANI_NM
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    Case fldId.TANKA 'F3=仕入単価履歴,F4(space)=仕入単価計算
                        lblSetumei.Text = "【発注単価】商品コード入力時に運用設定や仕入先の単価種類などに応じて自動設定されます。F3=仕入単価履歴、F4(space)=仕入単価計算"
                        ' For a supplier whose GAIKOKU_FL is Soto, a second line is added saying
                        ' that the yen price cannot be entered and is shown as foreign price ×
                        ' rate.
                        If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨単価×レート」が表示されます"
                        End If
                    Case fldId.KIN
                        lblSetumei.Text = "【発注金額】自動的に計算されますので基本的には入力不要です"
                        If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            lblSetumei.Text &= vbCrLf & "  外貨の場合は入力できません。「外貨金額×レート」が表示されます"
                        End If
                    Case fldId.GAI_TANKA 'F3=仕入単価履歴,F4(space)=仕入単価計算
                        lblSetumei.Text = "【外貨単価】外貨の場合に登録済みの通貨別単価が自動設定されます。仕入先別単価が登録されている場合は仕入先別単価が優先されます。通貨がJPYの場合は入力できません。F3=仕入単価履歴、F4(space)=仕入単価計算"
                    Case fldId.GAI_KIN
                        lblSetumei.Text = "【外貨金額】外貨単価をもとに自動的に計算されます。通貨がJPYの場合は入力できません"
                    Case fldId.BIKOU
                        lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"
                    Case fldId.BIKOU2
                        lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"
                    Case fldId.JYU_NO, fldId.JLINE_NO 'F4=受注明細検索画面
                        lblSetumei.Text = "【(明細)受注No＆受注行No】特定の受注に原価引当したい場合のみ入力します。F4(space)=受注明細検索画面"
                    Case fldId.CHECK_MK
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case fldId.KAZEI_RM
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの仕入用課税区分が自動設定されます"
                End Select
                ' Runs after the Select, so it overrides any weight-column text set above whenever
                ' the weight (JUR) display setting is off.
                If Col_No = fldId.JUR Or Col_No = fldId.JUR_TANI_NM Then
                    If g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_JUR) = False Then
                        lblSetumei.Text = ""
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' First step of new entry: it gets the current slip-numbering state, prepares the slip-number
    ''' box to match, and clears the supplier-related header state before entering Add_1.
    ''' </summary>
    Private Sub SubModeAdd_1()

        Dim sErrMsg As String = ""
        Dim sBarPreDefaultValue As String = ""
        Dim ctlFocusControl As Control = Nothing

        Try

            '発注Noの採番状況を取得する
            If FK01_GetSaiban(False, "0", m_KjnDate.DefaultDenYmd, _
                                m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, sErrMsg, _
                                m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                ' A nonzero return leaves early, but the Finally block still runs. The form is
                ' shown, focus falls back inside pnlKey because ctlFocusControl is still Nothing,
                ' and any message that FK01_GetSaiban put in sErrMsg is displayed.
                Exit Sub
            End If

            ' With manual numbering (Nyuryoku) the slip-number box starts empty and gets focus.
            ' Otherwise the pending DEN_NO is prefilled, and focus skips ahead to the order number
            ' if it is a tab stop, else to the supplier code.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                sBarPreDefaultValue = ""
                ctlFocusControl = txtHtuNo
            Else
                sBarPreDefaultValue = m_Saiban.DEN_NO
                If txtJyuNo.TabStop = True Then
                    ctlFocusControl = txtJyuNo
                Else
                    ctlFocusControl = txtSirskCd
                End If
            End If

            ' Each key text box has Modified reset to False after it is set in code, so these
            ' values are not taken as user edits.
            m_Target.Initialize()
            txtHtuNo.Text = sBarPreDefaultValue : txtHtuNo.Modified = False
            txtJyuNo.Text = "" : txtJyuNo.Modified = False
            txtSirskCd.Text = "" : txtSirskCd.Modified = False
            m_Sirsk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()


            'コード関連項目はクリア
            m_Sihsk.Initialize(False) '発注先に関連する仕入先情報
            m_sKaisyuCd = ""
            txtSirskNm1.Text = ""
            txtSirskNm2.Text = ""
            ' The tax-processing combo goes back to SeiqSoto for each new slip, whatever the
            ' previous slip used.
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

            ' The mode changes only after every field reset above has finished, so the new mode
            ' starts from cleared state.
            SubChangeMode(MyMode.Add_1)


        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method's own frame. The message therefore
            ' shows the exception text, then the declaring type and method name.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Showing the form and setting focus sit in their own Try that ignores failures, so a
            ' focus error cannot stop the error message below from appearing.
            Try
                Show()
                If ctlFocusControl IsNot Nothing AndAlso ctlFocusControl.Enabled Then
                    ctlFocusControl.Focus()
                Else
                    ' When no target control was chosen or it is disabled, focus moves to the next
                    ' available control inside the key panel pnlKey.
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlFocusControl = Nothing
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Enters the edit or delete key-input mode given by PI_Mode. Focus always goes to the
    ''' slip-number box, since an existing slip is picked by its number.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As FRM_D21_001.MyMode)

        Dim sErrMsg As String = ""
        Dim ctlFocusControl As Control = Nothing

        Try

            ' Fields are cleared only when arriving from a mode other than Edit_1 or Delete_1.
            ' Switching straight between edit and delete keeps the slip number and supplier
            ' already typed.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                txtHtuNo.Text = "" : txtHtuNo.Modified = False
                txtJyuNo.Text = "" : txtJyuNo.Modified = False
                txtSirskCd.Text = "" : txtSirskCd.Modified = False
                m_Sirsk.Initialize(False)
                m_SimeYmdChkArgs.Initialize()
                'コード関連項目はクリア
                m_Sihsk.Initialize(False) '発注先に関連する仕入先情報
                m_sKaisyuCd = ""
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            End If
            ctlFocusControl = txtHtuNo
            SubChangeMode(PI_Mode)


        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Try
                Show()
                If ctlFocusControl IsNot Nothing AndAlso ctlFocusControl.Enabled Then
                    ctlFocusControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlFocusControl = Nothing
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '新規時の伝票データを作成し、画面に表示する
    Private Sub SubModeAdd_2()

        Dim sErrMsg As String = ""
        Dim ctlFocusControl As Control = Nothing

        Try
            ' The whole form is disabled while the new slip is built. The Finally block re-enables
            ' it even on an early Exit Sub or an exception.
            Me.Enabled = False

            HensuuClear_On_DataInput()

            '新規登録時は全てINITIALIZE状態とする
            m_HtuOld.Initialize()

            'BODY(下段)領域の事前チェック
            If ErrCheck_Add_1(ctlFocusControl, sErrMsg) <> 0 Then
                ' ErrCheck_Add_1 may set both ctlFocusControl and sErrMsg. On failure the Finally
                ' block moves focus to that control and shows the message, and the mode stays
                ' unchanged.
                Exit Sub
            End If

            '日付の表示形式を設定する
            SetHdDateDisplayFormat(m_Sirsk.SIME_TYPE)

            'ヘッダに表示する初期値をセット
            With m_HtuNew
                ' The slip date defaults to m_KjnDate.DefaultDenYmd, and the exchange-rate lookup
                ' below uses this date.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                ' The person in charge comes from the logged-in user when the input-person setting
                ' is Login. Otherwise it is the supplier's trimmed sales contact code, EIG_TNT_CD.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If
                .GOTANTOU = m_Sirsk.GOTANTOU.Trim   '20240307 trim追加
                .TIKU_CD = m_Sirsk.TIKU_CD
                .TUKA_CD = m_Sirsk.TUKA_CD
                ' A "JPY" currency gets a rate of 1 with no lookup. Any other code, even an empty
                ' one, is passed with the slip date to FK25_GetRate.
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If


            End With

            '【ヘッダ】にデータを表示
            If SetHd_FromStruct(m_HtuNew, sErrMsg) <> 0 Then
                Exit Sub
            End If

            ' On a new slip the e-document upload checkbox is always unchecked and disabled. The
            ' web-report option only decides whether it is visible.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                'チェックボックスを表示・非活性
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            Else
                'チェックボックスを非表示・非活性
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            ' GENKAKE_FL is read from m_Target, the same state SubModeAdd_1 reset with Initialize.
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            '初期表示伝区インデックスをセットする
            Select Case m_Target.GENKAKE_FL
                ' Picks the starting slip-type code by cash/credit flag: Cash gives "020", Mae
                ' gives "030", and any other value gives "010". FK07_GetDenkuIdx turns the code
                ' into its index in m_DenkuHtu. This index is set before SetSpdFromList fills the
                ' grid.
                Case genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, "020")
                Case genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, "030")
                Case Else
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, "010")
            End Select


            '明細の初期行を表示
            If SetSpdFromList(m_HtuNew.Bd, sErrMsg) <> 0 Then
                Exit Sub
            End If

            'フッターに表示する初期値をセット
            If SetFooterPropaties(sErrMsg) <> 0 Then
                Exit Sub
            End If

            'グリッド行の合計サマリを計算する
            RefreshTotal(-1)

            ' Add_2 is reached only if the error check, the header, the grid and the footer all
            ' returned 0. Any earlier Exit Sub leaves the mode as it was.
            SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                If ctlFocusControl IsNot Nothing AndAlso ctlFocusControl.Enabled Then
                    ctlFocusControl.Focus()
                Else
                    ' Unlike the key-entry methods, the fallback focus here is the header panel
                    ' pnlHd, where new-slip input starts.
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocusControl = Nothing
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
