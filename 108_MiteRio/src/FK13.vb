''' <summary>
''' 在庫情報照会
''' </summary>
Public Module FK13

    ''' <summary>
    ''' モジュール名
    ''' </summary>
    ''' <remarks></remarks>
    Private Const C_MODULE_NAME As String = "FK13"

    ''' <summary>
    ''' ■ 在庫情報照会画面用パラメーター型 ■
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK13Info
        '-- Public パラメータ --
        ''' <summary>品名コード</summary>
        Public HIN_CD As String
        ''' <summary>品名略称</summary>
        Public HIN_NM1 As String
        ''' <summary>品名事業所コード</summary>
        Public Hin_JIGYOU_CD As String
        ''' <summary>品名事業所略称</summary>
        Public Hin_JIGYOU_RM As String
        ''' <summary>在庫情報（保管場所毎）</summary>
        Public Meisai() As gtypFK13Meisai
        ''' <summary>在庫情報合計</summary>
        Public Total As gtypFK13Total
        ''' <summary>選択可能フラグ</summary>
        Public CanSelect As Boolean
        ''' <summary>初期選択保管場所コード</summary>
        ''' <remarks>※選択可で開いたときの「選択中」のセルの設定に使う</remarks>
        Public InitSel_SOUKO_CD As String
        ''' <summary>選択フラグ</summary>
        Public IsSelected As Boolean
        ''' <summary>選択データ</summary>
        Public SelData As gtypFK13SelData

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Clears every field, including the output pair IsSelected and SelData, so a value
            ' reused across calls starts with no selection and no leftover rows from a previous
            ' item.
            HIN_CD = ""
            HIN_NM1 = ""
            Hin_JIGYOU_CD = ""
            Hin_JIGYOU_RM = ""
            ' With Meisai set to Nothing, an item with no storage rows is represented by a Nothing
            ' array rather than an empty one, so readers of Meisai must check for Nothing before
            ' using its length.
            Meisai = Nothing
            ' Total is a structure field, so calling Initialize on it zeroes the field in place
            ' rather than a copy.
            Total.Initialize()
            CanSelect = False
            InitSel_SOUKO_CD = ""

            ' IsSelected starts False, so unless something sets it to True while the dialog is
            ' open, ShowSansyo reports a cancel (100).
            IsSelected = False
            SelData.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' ■在庫情報照会（保管場所毎）■
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK13Meisai
        ''' <summary>保管場所コード</summary>
        Public SOUKO_CD As String
        ''' <summary>保管場所略称</summary>
        Public SOUKO_RM As String
        ''' <summary>倉庫事業所コード</summary>
        Public Souko_JIGYOU_CD As String
        ''' <summary>倉庫事業所略称</summary>
        Public Souko_JIGYOU_RM As String
        '-- 実働数(2) --
        ''' <summary>実働数・数量</summary>
        Public JituSur As Decimal
        ''' <summary>実働数・重量</summary>
        Public JituJur As Decimal
        '-- 発注残(4) --
        ''' <summary>発注残・数量</summary>
        Public HtuZanSur As Decimal
        ''' <summary>発注残・重量</summary>
        Public HtuZanJur As Decimal
        '-- 受注残(6) --
        ''' <summary>受注残・数量</summary>
        Public JyuZanSur As Decimal
        ''' <summary>受注残・重量</summary>
        Public JyuZanJur As Decimal
        '-- 出荷済(8) --
        ''' <summary>出荷済・数量</summary>
        Public SyukkaSumiSur As Decimal
        ''' <summary>出荷済・重量</summary>
        Public SyukkaSumiJur As Decimal
        '-- 有効(10) --
        ''' <summary>有効・数量</summary>
        Public YukoSur As Decimal
        ''' <summary>有効・重量</summary>
        Public YukoJur As Decimal
        '-- 総発注残(12) --
        ''' <summary>総発注残・数量</summary>
        Public SouHtuZanSur As Decimal
        ''' <summary>総発注残・重量</summary>
        Public SouHtuZanJur As Decimal
        ''' <summary>選択可能フラグ</summary>
        Public CanSelect As Boolean

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Resets one storage-location row, including its per-row CanSelect flag, which starts
            ' False.
            SOUKO_CD = ""
            SOUKO_RM = ""
            Souko_JIGYOU_CD = ""
            Souko_JIGYOU_RM = ""
            '-- 実働数(2) --
            JituSur = 0
            JituJur = 0
            '-- 発注残(4) --
            HtuZanSur = 0
            HtuZanJur = 0
            '-- 受注残(6) --
            JyuZanSur = 0
            JyuZanJur = 0
            '-- 出荷済(8) --
            SyukkaSumiSur = 0
            SyukkaSumiJur = 0
            '-- 有効(10) --
            YukoSur = 0
            YukoJur = 0
            '-- 総発注残(12) --
            SouHtuZanSur = 0
            SouHtuZanJur = 0
            CanSelect = False
        End Sub
    End Structure

    ''' <summary>
    ''' ■在庫情報照会合計■
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK13Total
        '-- 実働数(2) --
        ''' <summary>実働数・数量</summary>
        Public JituSur As Decimal
        ''' <summary>実働数・重量</summary>
        Public JituJur As Decimal
        '-- 発注残(4) --
        ''' <summary>発注残・数量</summary>
        Public HtuZanSur As Decimal
        ''' <summary>発注残・重量</summary>
        Public HtuZanJur As Decimal
        '-- 受注残(6) --
        ''' <summary>受注残・数量</summary>
        Public JyuZanSur As Decimal
        ''' <summary>受注残・重量</summary>
        Public JyuZanJur As Decimal
        '-- 出荷済(8) --
        ''' <summary>出荷済・数量</summary>
        Public SyukkaSumiSur As Decimal
        ''' <summary>出荷済・重量</summary>
        Public SyukkaSumiJur As Decimal
        '-- 有効(10) --
        ''' <summary>有効・数量</summary>
        Public YukoSur As Decimal
        ''' <summary>有効・重量</summary>
        Public YukoJur As Decimal
        '-- 総発注残(12) --
        ''' <summary>総発注残・数量</summary>
        Public SouHtuZanSur As Decimal
        ''' <summary>総発注残・重量</summary>
        Public SouHtuZanJur As Decimal

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            '-- 実働数(2) --
            JituSur = 0
            ' Total holds the same quantity and weight pairs as each Meisai row, but no location
            ' codes and no CanSelect flag.
            JituJur = 0
            '-- 発注残(4) --
            HtuZanSur = 0
            HtuZanJur = 0
            '-- 受注残(6) --
            JyuZanSur = 0
            JyuZanJur = 0
            '-- 出荷済(8) --
            SyukkaSumiSur = 0
            SyukkaSumiJur = 0
            '-- 有効(10) --
            YukoSur = 0
            YukoJur = 0
            '-- 総発注残(12) --
            SouHtuZanSur = 0
            SouHtuZanJur = 0
        End Sub
    End Structure

    ' メイン関数からパラメータとして受け取るメンバー変数
    Public m_SansyoInfo As gtypFK13Info

    ''' <summary>
    ''' ■在庫情報画面用パラメーター(入力)型■
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK13ZaikoArg
        ''' <summary>品名コード</summary>
        Public HIN_CD As String
        ''' <summary>品名略称</summary>
        Public HIN_NM1 As String
        ''' <summary>品名事業所コード</summary>
        Public Hin_JIGYOU_CD As String
        ''' <summary>品名事業所略称</summary>
        Public Hin_JIGYOU_RM As String
        ''' <summary>在庫情報（保管場所毎）</summary>
        Public Meisai() As gtypFK13Meisai
        ''' <summary>在庫情報合計</summary>
        Public Total As gtypFK13Total
        ''' <summary>選択可能フラグ</summary>
        Public CanSelect As Boolean
        ''' <summary>初期選択保管場所コード</summary>
        ''' <remarks>※選択可で開いたときの「選択中」のセルの設定に使う</remarks>
        Public InitSel_SOUKO_CD As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' The input type has no IsSelected or SelData, so its reset covers only what the
            ' caller passes in.
            HIN_CD = ""
            HIN_NM1 = ""
            Hin_JIGYOU_CD = ""
            Hin_JIGYOU_RM = ""
            Meisai = Nothing
            Total.Initialize()
            CanSelect = False
            InitSel_SOUKO_CD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' ■在庫情報画面用パラメーター(出力)型■
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK13SelData
        ''' <summary>保管場所コード</summary>
        Public SOUKO_CD As String
        ''' <summary>保管場所略称</summary>
        Public SOUKO_RM As String
        ''' <summary>倉庫事業所コード</summary>
        Public Souko_JIGYOU_CD As String
        ''' <summary>倉庫事業所略称</summary>
        Public Souko_JIGYOU_RM As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' SelData carries only the four location code and name fields of the chosen row; none
            ' of the quantities come back.
            SOUKO_CD = ""
            SOUKO_RM = ""
            Souko_JIGYOU_CD = ""
            Souko_JIGYOU_RM = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 在庫情報照会画面を表示する
    ''' </summary>
    ''' <param name="PI_OwnerForm">(I)親フォーム</param>
    ''' <param name="PI_ZaikoArg">(I)在庫情報</param>
    ''' <param name="PO_SelData">(O)選択データ</param>
    ''' <returns>0=選択成功, 100=選択キャンセル, 0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, PI_ZaikoArg As gtypFK13ZaikoArg, _
                               ByRef PO_SelData As gtypFK13SelData) As Integer
        ' -255 is the fallback result; it stays in place when an exception is caught or when the
        ' form reports Abort before being shown.
        ShowSansyo = -255
        ' This stays empty unless the Catch block runs, and the Finally block shows a message only
        ' when it is non-empty.
        Dim WW_ERR_MES As String = ""
        Dim frm As FRM_FK13 = Nothing

        Try
            ' 選択データ初期化
            PO_SelData.Initialize()

            ' パラメータを変換
            With m_SansyoInfo
                ' m_SansyoInfo is module-level state shared with the form, and resetting it here
                ' clears IsSelected and SelData from any earlier call so an old selection cannot
                ' be returned.
                .Initialize()

                .HIN_CD = PI_ZaikoArg.HIN_CD
                .HIN_NM1 = PI_ZaikoArg.HIN_NM1
                .Hin_JIGYOU_CD = PI_ZaikoArg.Hin_JIGYOU_CD
                .Hin_JIGYOU_RM = PI_ZaikoArg.Hin_JIGYOU_RM
                ' Arrays are reference types, so this shares the caller's Meisai array rather than
                ' copying it, and changes to its elements are visible to the caller.
                .Meisai = PI_ZaikoArg.Meisai
                ' Total is a structure, so this assignment copies its values.
                .Total = PI_ZaikoArg.Total
                .CanSelect = PI_ZaikoArg.CanSelect
                .InitSel_SOUKO_CD = PI_ZaikoArg.InitSel_SOUKO_CD
            End With

            ' 画面起動
            frm = New FRM_FK13()
            ' If the new form already has DialogResult.Abort, Exit Try skips the dialog and jumps
            ' to Finally, leaving the result at -255 and WW_ERR_MES empty, so this failure shows
            ' no message.
            If frm.DialogResult = DialogResult.Abort Then
                Exit Try
            End If
            ' ShowDialog blocks until the form closes; afterwards the outcome is taken only from
            ' m_SansyoInfo.IsSelected and SelData, not from the dialog's result value.
            frm.ShowDialog(PI_OwnerForm)
            frm.Dispose()
            ' Clearing frm after disposing it keeps the Finally block from disposing the same form
            ' a second time.
            frm = Nothing

            ' 終了処理
            If m_SansyoInfo.IsSelected Then
                ' SelData is a structure, so the caller receives a copy of the four selected
                ' location fields.
                PO_SelData = m_SansyoInfo.SelData
                ' 0 means a row was chosen; the caller's PO_SelData was reset at the start, so on
                ' the 100 path it holds only empty strings.
                ShowSansyo = 0
            Else
                ' 選択されなかったらキャンセル戻り
                ShowSansyo = 100
            End If

        Catch ex As Exception
            ' ファンクション名出力
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is ShowSansyo itself, so the message gives the exception
            ' text, then a blank line, then the module type name and the method name.
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + st.GetMethod().ReflectedType.ToString() + vbNewLine + st.GetMethod().Name
        Finally
            '画面破棄
            If Not IsNothing(frm) Then
                Try
                    ' This disposal runs only when the form was not already released, that is, on
                    ' the Abort path or after an exception. Any error from Dispose is swallowed so
                    ' it cannot hide the original failure.
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If

            ' エラーメッセージ出力
            If WW_ERR_MES <> "" Then
                ' The error is shown with the module name as its caption after the form has been
                ' released, and the function still returns -255.
                MessageBox.Show(WW_ERR_MES, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

End Module
