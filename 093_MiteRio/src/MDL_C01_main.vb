''' <summary>
''' Runs the program that adds a new company's data, one instance at a time. Main takes a named
''' mutex, initializes FK01 with this program's ID, writes a start entry to the operation log, then
''' runs CompanyAddForm unless the form has already set its result to Abort. The module also holds
''' process-wide values shared with the rest of the program: master-name labels, the list of
''' table-copy settings, the new company code, and decimal display settings. Any exception is turned
''' into one message box in Finally, and the mutex is released only if this process acquired it.
''' </summary>
Module MDL_C01_Main

    '-- メッセージボックスタイトル
    Public Const C_MSGBOX_TITLE As String = "会社データ新規追加"
    '-- PG識別子
    Public Const C_PG_ID As String = "C01"

    Public m_frmSyori As FRM_COM09_001 = Nothing

    '-- マスタ帳票 
    Public Const C_MSTNM_TOKSK As String = "得意先マスタ"
    Public Const C_MSTNM_NOUNYU As String = "納入先マスタ"
    Public Const C_MSTNM_SIRSK As String = "仕入先マスタ"
    Public Const C_MSTNM_CHOKUSO As String = "直送先マスタ"
    Public Const C_MSTNM_HIN As String = "商品マスタ"
    Public Const C_MSTNM_SOUKO As String = "倉庫マスタ"
    Public Const C_MSTNM_JIGYO As String = "事業所マスタ"
    Public Const C_MSTNM_BUKA As String = "部課マスタ"
    Public Const C_MSTNM_TAN As String = "担当者マスタ"
    Public Const C_MSTNM_TOKSK_BNR As String = "得意先分類マスタ"
    Public Const C_MSTNM_SIRSK_BNR As String = "仕入先分類マスタ"
    Public Const C_MSTNM_HIN_BNR As String = "商品分類マスタ"
    Public Const C_MSTNM_TANI As String = "単位マスタ"
    Public Const C_MSTNM_KEISYO As String = "敬称マスタ"
    Public Const C_MSTNM_TIKU As String = "地区マスタ"
    Public Const C_MSTNM_SOUKO_BNR As String = "倉庫分類マスタ"
    Public Const C_MSTNM_MITTEKIYO As String = "見積摘要マスタ"
    Public Const C_MSTNM_HINSYU As String = "商品種別マスタ"
    Public Const C_MSTNM_TEKIYO As String = "摘要マスタ"
    Public Const C_MSTNM_KOZA As String = "口座マスタ"
    Public Const C_MSTNM_TOKSK_TNK As String = "得意先単価マスタ"
    Public Const C_MSTNM_SIRSK_TNK As String = "仕入先単価マスタ"
    Public Const C_MSTNM_HIN_TNK As String = "数量別売上単価マスタ"
    Public Const C_MSTNM_KAISYU As String = "回収支払方法マスタ"
    Public Const C_MSTNM_INSATU_TNK As String = "印刷用商品コードマスタ"
    Public Const C_MSTNM_KIJITU As String = "期日変換マスタ"
    Public Const C_MSTNM_TUKA As String = "通貨マスタ"
    Public Const C_MSTNM_RATE As String = "月別レートマスタ"
    Public Const C_MSTNM_TUKA_TNK As String = "通貨別単価マスタ"
    Public Const C_MSTNM_KENGEN As String = "担当者機能制限"
    Public Const C_MSTNM_SKIP As String = "項目スキップ設定"
    Public Const C_MSTNM_SIWAKE As String = "仕訳科目設定マスタ"
    Public Const C_MSTNM_KOUSEIHIN As String = "構成品マスタ"


    'テーブルコピーで使用する項目コピー設定クラス
    Public Structure typeCopyMst
        Dim sTableNm As String                    ' テーブル名称
        Dim sErrCheckTbl As String                ' 既存データチェックテーブル

        ''' <summary>
        ''' String fields in a new structure are Nothing; calling this makes both compare as empty
        ''' strings before an entry is filled in and added to m_ListCopyMst.
        ''' </summary>
        Public Sub Initialize()

            Me.sTableNm = ""
            Me.sErrCheckTbl = ""

        End Sub

    End Structure

    Public CompanyData As CompanyRepository
    Public m_clsHanbNdo As CLS_C02_HanbNdo
    Public m_ListCopyMst As List(Of typeCopyMst)

    Public m_NewKaisyaCd As String
    Public m_NewKessanMd99 As String

    ''' <summary>
    ''' Display settings are kept as strings and hold "0" until something assigns them.
    ''' </summary>
    Public m_TankaSyosuDisp As String = "0"

    Public m_SurSyosuDisp As String = "0"

    Public m_JurSyosuDisp As String = "0"


    ''' <summary>
    ''' Kept at module level so the mutex stays open for as long as Main runs the form.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    <STAThread()>
    Public Sub Main()

        Dim RtnCode As Integer

        Dim LogMSG As String = ""         '操作ログ書込用（起動、更新、終了 以外はLOGにはコメントだけ残す）

        Dim mutexName As String
        Dim HasHandle As Boolean = False

        '複数起動の禁止処理
        Try
            ' The mutex name is the program folder plus the exe name with every backslash removed,
            ' because a backslash in a mutex name is read as a namespace separator. For example,
            ' folder C:\App and assembly Prog give "C:AppProg.exe". Copies started from another
            ' folder therefore get a different name.
            HasHandle = False

            'ミューテックス名を決める
            mutexName = _
                Replace(My.Application.Info.DirectoryPath & _
                My.Application.Info.AssemblyName & ".exe", "\", "")

            'ミューテックスオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, mutexName)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                ' WaitOne(0) returns at once, so a second copy gets False and quits. Exit Sub
                ' still runs Finally, but HasHandle stays False, so no release is tried on a mutex
                ' this process does not own.
                HasHandle = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If

            '*************************************************************************************************
            '**  メイン処理
            '*************************************************************************************************
            '最初のフォームが閉じてミューテックスは解放してもいいので
            HasHandle = True

            'アプリケーションを起動する
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID
            ' A nonzero return means initialization failed, and LogMSG carries the text to show.
            RtnCode = FK01.FK01_Initialize(True, LogMSG)
            If Not (RtnCode.Equals(0)) Then
                'システム情報がない場合はエラーとする
                MessageBox.Show(LogMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Cleared so that Finally does not show the same message a second time.
                LogMSG = ""
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("起動", "")


            Dim frm As CompanyAddForm = New CompanyAddForm
            ' The result is checked before Run because the form can set Abort while it is being
            ' constructed. In that case it is only disposed and never shown.
            If frm.DialogResult = DialogResult.Abort Then
                frm.Dispose()

            Else
                System.Windows.Forms.Application.Run(frm)
            End If

            'FK01 終了処理
            Call FK01.FK01_Finalize()


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            LogMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString
        Finally
            If LogMSG <> "" Then
                MessageBox.Show(LogMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' ReleaseMutex throws if the calling thread does not own the mutex, so it is called
            ' only after a successful WaitOne.
            If HasHandle = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
