''' <summary>
''' Keeps only one copy of the program running by holding a named mutex built from the executable's
''' path, then hands control to the FK01 routines and the main form. Main sets up FK01 with the
''' program ID, logs startup, runs the form unless it reports Abort, and then finalizes FK01. Any
''' exception message is saved and shown in Finally, and the mutex is released there only if this
''' process acquired it.
''' </summary>
Module MDL_Main

    'MessageBox タイトル用定数
    Public Const C_MSGBOX_TITLE = "奉行仕訳作成"
    ''' <summary>
    ''' Copied into gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Public Const C_PG_ID = "F23"

    Public SlipBannerName As String = ""                   '出力する伝票番号の範囲を示す文字列

    Public CurrentDescription As genmTekiyou                     '摘要欄３項目のTbl

    Private m_mutex As System.Threading.Mutex

    <STAThread()>
    Public Sub Main()
        Dim sMsg = ""
        Dim sMutexName As String
        Dim fMutexFlg As Boolean = False

        Try
            fMutexFlg = False

            '二重起動のチェック
            '(実行ファイルのフルパスのすべての半角円記号を取り除いた文字列にする)
            sMutexName = Replace(My.Application.Info.DirectoryPath _
                                 & My.Application.Info.AssemblyName _
                                 & ".exe", "\", "")
            ' Backslashes are stripped from the name, so a folder C:\App and assembly X give the
            ' mutex name C:AppX.exe.
            m_mutex = New System.Threading.Mutex(False, sMutexName)
            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '失敗の場合、すでに起動していると判断する
                fMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            Else
                fMutexFlg = True

                'コントロールの外観にビジュアルスタイルを適用する
                System.Windows.Forms.Application.EnableVisualStyles()
                'アプリ全体のテキスト表示にUseCompatibleTextRenderingプロパティの既定値を使用する
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'FK01用プログラムＩＤの設定
                gstrPgID = C_PG_ID

                'FK01初期処理
                If FK01_Initialize(True, sMsg) <> 0 Then
                    ' Exit Sub still runs Finally, so the mutex is released there.
                    Exit Sub
                End If

                '起動ログ出力
                FK01_WriteOpeLog("起動", "")

                Dim frm = New FRM_F23_001
                ' DialogResult is read right after construction, so Abort here can only come from
                ' the form's constructor.
                If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Windows.Forms.Application.Run(frm)

                Else
                    frm.Dispose()
                End If

                'FK01終了処理
                FK01_Finalize()
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the frame that threw.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws if the mutex is not owned, so it runs only after a successful
            ' WaitOne.
            If fMutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
