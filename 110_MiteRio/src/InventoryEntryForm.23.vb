' Declares the form's screen modes, processing kinds, background-task kinds, grid column indexes
' and state structures, and implements stepping to the previous or next voucher. MoveDenpyo finds
' the neighbouring voucher number in D41_NYUSYU_HD for the current company. It then asks before
' discarding pending input, loads that voucher's header through _voucherManager into the header
' controls and m_Target, and hands off to BeginEditDetailMode. End-of-list notices and errors are
' gathered in one message string and shown once, in the Finally block.
Imports GrapeCity.Win.Editors

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "画面固有部品"
#Region "定数定義"
#End Region
#Region "列挙型定義"
    ''' <summary>
    ''' Screen modes held in m_Mode. MoveDenpyo folds the four add/edit values into
    ''' EditSelectVoucher and the two delete values into DeleteSelectVoucher before moving; InitErr
    ''' matches neither case and is left as it is.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        AddSelectWarehouse = 1
        EditSelectVoucher = 2
        DeleteSelectVoucher = 3
        AddEntry = 4
        EditEntry = 5
        DeleteEntry = 6
    End Enum

    ''' <summary>
    ''' These values double as cboSyoriKbn.SelectedIndex positions; UnKnown (0) is the index used
    ''' when the header is cleared.
    ''' </summary>
    Private Enum SyoriKbnIdx As Integer
        UnKnown = 0
        Nyuuko = 1
        Syukko = 2
        NyuSyukko = 3
        Furi = 4
        Tana = 5
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        KickXxx = 1
        Mst_NoWait = 2
    End Enum

    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum

    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert = 1
        DataUpdate = 2
        DataDelete = 3
    End Enum

    ''' <summary>
    ''' Column indexes for the detail grid.
    ''' </summary>
    Private Enum fldId As Integer
        DelChk = 0
        DENKU_RM = 1
        HIN_CD = 2
        HIN_NM1 = 3
        KIKAKU = 4
        SOUKO_CD = 5
        SOUKO_RM = 6
        LOT_NO = 7
        LOT_RENBAN = 8
        SELL_BY_YMD = 9
        G_TANKA_FL = 10
        IRI_SUR = 11
        CASE_SUR = 12
        JUR_TANI_NM = 13
        SUR = 14
        JUR = 15
        TANI_NM = 16
        TANKA = 17
        KIN = 18
        BIKOU = 19
        BIKOU2 = 20
        CHECK_MK = 21
        Count_Dsp = 22
        ''' <summary>
        ''' MEI_SEQ shares the value 22 with Count_Dsp, so indexes 0 to 21 lie below Count_Dsp and
        ''' indexes 22 to 38 lie at or above it.
        ''' </summary>
        MEI_SEQ = 22
        DENKU_CD = 23
        HIN_SYU_CD = 24
        HIN_SYU_BNR = 25
        Hin_JIGYOU_CD = 26
        Hin_LOT_FL = 27
        Hin_TANI_JUR = 28
        Hin_HIRI_SUR = 29
        Hin_ZAIKO_YOUHI = 30
        Hin_GENKA_HOU = 31
        Hin_KNG_HSU_FL = 32
        GenTnk_Standard = 33
        GenTnk_Zaiko = 34
        LotUriCnt = 35
        LotNskCnt = 36
        LotPrdCnt = 37
        LOT_IN_YMD = 38
        ''' <summary>
        ''' Count_All is 39, one past the last index LOT_IN_YMD (38), so it can size arrays covering
        ''' every column.
        ''' </summary>
        Count_All = 39
    End Enum
#End Region
#Region "デリゲート定義"
    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
#End Region
#Region "構造体定義"
    Private Structure typGamenKyoka
        Dim EditValue As Boolean    '行入力欄数値
        Dim RowAdd As Boolean       '行追加
        Dim RowDel As Boolean       '行削除
        Dim RowMov As Boolean       '行移動
        Dim DbKousin As Boolean     'ＤＢ更新

        ''' <summary>
        ''' Every permission starts True; any restriction has to clear individual flags after this
        ''' call.
        ''' </summary>
        Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    Public Structure typSouko
        Dim SOUKO_CD As String '倉庫コード
        Dim SOUKO_RM As String '倉庫略称
        Dim JIGYOU_CD As String '事業所コード
        Dim MAIL As String     'メール

        Public Sub Initialize()
            SOUKO_CD = ""
            SOUKO_RM = ""
            JIGYOU_CD = ""
            MAIL = ""
        End Sub
    End Structure

    Private Structure typBdTotal
        Dim LineCnt As Integer
        Dim SUR As Decimal
        Sub Initialize()
            LineCnt = 0
            SUR = 0
        End Sub
    End Structure
    Private Structure typTarget
        Dim DATA_NO As Integer
        Sub Initialize()
            DATA_NO = 0
        End Sub
    End Structure
    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Dim DefaultDenYmd As String

        ''' <summary>
        ''' StartUpSysYmd is not reset here, so it keeps whatever value it held before the call.
        ''' </summary>
        Sub Initialize()
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure
    Private Structure typPreVal
        Dim JigyouCd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Sub Initialize()
            JigyouCd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
        End Sub
    End Structure
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim DenNoMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control

        ''' <summary>
        ''' Result starts as Err and the focus fields as -1/Nothing, so a task that never records an
        ''' outcome reads as failed, with no focus target.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim TargetPgNm As String
        Dim TargetExeNm As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' IsEntryOk and IsKickOk start False, so both must be set explicitly on success.
        ''' </summary>
        Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
    ''' <summary>
    ''' There is no Initialize; a new value has all four rights False.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure
#End Region
#Region "変数定義"
#End Region
#Region "イベントハンドル"
#End Region
#Region "関数プロシージャ"
    ''' <summary>
    ''' Moves to the previous voucher when PI_ZengoFl is 0, and to the next voucher for any other
    ''' value. Any message is shown once, from the Finally block.
    ''' </summary>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        Dim MsgText As String = ""
        Try
            Dim r As Integer

            Dim NskHD_LST As New List(Of StockMovementSlips.MovementHeader)
            Dim sbSQL As New System.Text.StringBuilder
            Dim dstTmp As DataSet = Nothing
            Dim CurDenNo As String = ""
            Dim NextDenNo As String = ""

            ' A blank number becomes "999999999", compared as text. From an empty screen,
            ' "previous" therefore finds the highest DEN_NO that sorts below that string.
            CurDenNo = txtDenNo.Text
            If CurDenNo.Trim = "" Then
                CurDenNo = "999999999"
            End If

            '*****************************
            'D41_NYUSYU_HD
            If PI_ZengoFl = 0 Then
                '前へボタン押下時
                '前の伝票Noを取得する

                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("DEN_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D41_NYUSYU_HD ")
                sbSQL.AppendLine("WHERE ")
                ' Only numbers below the current one, sorted descending, so row 0 is the immediate
                ' predecessor. Single quotes are doubled so the value stays inside the SQL
                ' literal.
                sbSQL.AppendLine("DEN_NO < '" & CurDenNo.Replace("'", "''") & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("DEN_NO DESC ")

                dstTmp = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dstTmp, "")
                    Case Com01Def.Com01Err.Ok
                        ' Ok is taken to mean at least one row exists. Inv (no row) means the
                        ' first voucher has already been reached.
                        NextDenNo = CType(dstTmp.Tables(0).Rows(0)("DEN_NO"), String)
                    Case Com01Def.Com01Err.Inv
                        MsgText = "一番前の伝票です。"
                        Exit Try
                    Case Else
                        MsgText = "入出庫データの読み込みに失敗しました。"
                        Exit Try
                End Select
            Else
                '次へボタン押下時
                '次の伝票Noを取得する

                sbSQL.Length = 0
                sbSQL.AppendLine("SELECT ")
                sbSQL.AppendLine("DEN_NO ")
                sbSQL.AppendLine("FROM ")
                sbSQL.AppendLine("D41_NYUSYU_HD ")
                sbSQL.AppendLine("WHERE ")
                ' Mirror of the "previous" query: numbers above the current one, sorted ascending,
                ' so row 0 is the immediate successor.
                sbSQL.AppendLine("DEN_NO > '" & CurDenNo.Replace("'", "''") & "' AND ")
                sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                sbSQL.AppendLine("ORDER BY ")
                sbSQL.AppendLine("DEN_NO ASC ")

                dstTmp = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, dstTmp, "")
                    Case Com01Def.Com01Err.Ok
                        NextDenNo = CType(dstTmp.Tables(0).Rows(0)("DEN_NO"), String)
                    Case Com01Def.Com01Err.Inv
                        MsgText = "一番後の伝票です。"
                        Exit Try
                    Case Else
                        MsgText = "入出庫データの読み込みに失敗しました。"
                        Exit Try
                End Select
            End If

            '*****************************
            '*****************************
            Select Case m_Mode
                Case MyMode.EditEntry, MyMode.AddEntry, MyMode.EditSelectVoucher, MyMode.AddSelectWarehouse
                    ' The discard confirmation appears only while btnF5 is enabled. Any answer
                    ' other than Yes exits with MsgText empty, so nothing moves and no message is
                    ' shown.
                    If btnF5.Enabled Then
                        '入力(更新)モード時、内容を破棄して移動してよいか確認
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", _
                            C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Try
                        End If
                    End If
                    ' Both the add and edit flows continue in edit mode after a move.
                    m_Mode = MyMode.EditSelectVoucher
                Case MyMode.DeleteEntry, MyMode.DeleteSelectVoucher
                    m_Mode = MyMode.DeleteSelectVoucher
            End Select

            '移動後の伝票を取得
            With _voucherManager.m_Joken
                ' Initialize clears any earlier search conditions. Both ends of the range are then
                ' set to NextDenNo, so only headers with that exact number are returned. Latest
                ' date and highest DATA_NO come first.
                .Initialize()
                .DenNo_Fr = NextDenNo
                .DenNo_To = NextDenNo
                .OrderBy = "NSH.DEN_YMD DESC, NSH.DATA_NO DESC"
            End With
            r = _voucherManager.GetDenpyoLst(NskHD_LST, MsgText, True)

            Select Case r
                Case 0  '正常終了
                    Dim i As Integer = 0

                    ' When several headers share the voucher number, the list and index i go to
                    ' ShowSansyoForDenNo. i starts at 0, the most recent header.
                    If NskHD_LST.Count > 1 Then
                        ShowSansyoForDenNo(NskHD_LST, i)
                    End If
                    With NskHD_LST(i)
                        txtDenNo.Text = .DEN_NO
                        cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx(.DENKU_CD)
                        ChangeSoukoVisible(.DENKU_CD)

                        txtSyuSoukoCd.Text = .SYUSOUKO_CD
                        ' Resetting Modified keeps loaded warehouse codes from being treated as
                        ' user edits by code that checks this flag.
                        txtSyuSoukoCd.Modified = False
                        lblSyuSoukoRm.Text = .SYUSOUKO_RM

                        txtNyuSoukoCd.Text = .NYUSOUKO_CD
                        txtNyuSoukoCd.Modified = False
                        lblNyuSoukoRm.Text = .NYUSOUKO_RM
                    End With
                    ' DATA_NO identifies the loaded header, because one voucher number can match
                    ' several headers.
                    m_Target.DATA_NO = NskHD_LST(i).DATA_NO

                Case Else   'データなし
                    '全クリア
                    txtDenNo.Text = ""
                    ' Any nonzero result blanks the whole header and resets m_Target, so no stale
                    ' voucher stays selected.
                    cboSyoriKbn.SelectedIndex = SyoriKbnIdx.UnKnown
                    ChangeSoukoVisible("")

                    txtSyuSoukoCd.Text = ""
                    txtSyuSoukoCd.Modified = False
                    lblSyuSoukoRm.Text = ""

                    txtNyuSoukoCd.Text = ""
                    txtNyuSoukoCd.Modified = False
                    lblNyuSoukoRm.Text = ""

                    m_Target.Initialize()

                    ' For any result other than 15, the message is shown here and cleared so
                    ' Finally does not show it again. For 15, MsgText is kept and Finally shows it
                    ' only if it is non-empty.
                    If r <> 15 Then
                        MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        MsgText = ""
                    End If
            End Select

            ' The number was set in code, so it is marked unmodified like the warehouse codes.
            txtDenNo.Modified = False
            lblDenNo_Title.Text = "伝票No"

            ' By this point m_Mode is a select mode, or InitErr, which starts neither detail mode.
            Select Case m_Mode
                Case MyMode.AddSelectWarehouse, MyMode.EditSelectVoucher, MyMode.AddEntry, MyMode.EditEntry
                    Call BeginEditDetailMode(MyMode.EditEntry)

                Case MyMode.DeleteSelectVoucher, MyMode.DeleteEntry
                    Call BeginEditDetailMode(MyMode.DeleteEntry)
            End Select

            ' Success leaves MsgText empty unless an earlier branch set it, so Finally stays
            ' silent.
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' StackTrace is built inside this method, so frame 0 names MoveDenpyo and its class in
            ' the error text.
            MsgText = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Single display point for end-of-list notices, read failures and exceptions; an empty
            ' string means a silent exit.
            If MsgText <> "" Then
                MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "サブルーチン"
#End Region

#End Region

End Class
