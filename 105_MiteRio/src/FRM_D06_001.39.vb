' Holds the private enums and value structures that this partial form class uses, plus the routine
' that steps to the previous or next order header by number. MoveDenpyo queries D06_JYU_HD for the
' nearest JYU_NO below or above the one in txtJyuNo, scoped to gstrKaiCd. It then resets m_Mode,
' loads that header through m_clsJyu, fills the header text boxes and m_Target, and hands off to
' SubModeEdit_2. Any message is collected in one local string and shown once from the Finally
' block, so each early exit reports through the same path.
Option Explicit On

Imports System.Text

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Both delegate shapes pass the sender ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' MyMode pairs each of add, edit and delete with a _1 and a _2 value; MoveDenpyo moves from
    ''' the _1 or _2 form to the _1 form of edit or delete before loading, then passes the matching
    ''' _2 value to SubModeEdit_2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Add_1 = 1
        Edit_1 = 2
        Delete_1 = 3
        Add_2 = 4
        Edit_2 = 5
        Delete_2 = 6
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        Sokuden = 1
        HtuInp = 2
        Mst_NoWait = 3
    End Enum

    ''' <summary>
    ''' Unlike bgKickResult, this result has a third outcome, Warikomi, between Ok and Err.
    ''' </summary>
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

    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        Nasi = 3
    End Enum

    Private Enum enmCboVesselNameTitleLstIdx As Integer
        VesselName = 0
        TrackingNumber = 1
    End Enum

    Private Enum enmDoujiHtuType As Integer
        Add = 0
        Edit = 1
        Delete = 2
    End Enum

    Private Enum enmSokudenType As Integer
        None = 0
        JyuLst = 1
    End Enum

    Private Enum enmSokudenType_Gai As Integer
        None = 0
        GaiLstJyu = 1
    End Enum

    ''' <summary>
    ''' Values double as column indexes, so inserting or reordering a member shifts every later
    ''' index and both counts.
    ''' </summary>
    Private Enum fldId As Integer
        DelChk = 0
        DENKU_RM = 1
        SYUKKA_RM = 2
        HIN_CD = 3
        HIN_NM1 = 4
        KIKAKU = 5
        SOUKO_CD = 6
        SOUKO_RM = 7
        LOT_NO = 8
        LOT_RENBAN = 9
        NOUKI_YMD = 10
        SELL_BY_YMD = 11
        G_TANKA_FL = 12
        TANKA_FL = 13
        IRI_SUR = 14
        CASE_SUR = 15
        SUR = 16
        JUR = 17
        JUR_TANI_NM = 18
        TANI_NM = 19
        GAI_TANKA = 20
        GAI_KIN = 21
        GENTANKA = 22
        GEN_ZEIOFF = 23
        TANKA = 24
        KIN = 25
        BIKOU = 26
        BIKOU2 = 27
        SIRSK_CD = 28
        SIRSK_RM = 29
        CHECK_MK = 30
        KAZEI_RM = 31
        ''' <summary>
        ''' Count_Dsp shares the value 32 with HIN_SYU_CD, so it equals the number of members DelChk
        ''' through KAZEI_RM (0 to 31) that precede it; the members from 32 up are counted only by
        ''' Count_All.
        ''' </summary>
        Count_Dsp = 32
        HIN_SYU_CD = 32
        HIN_SYU_BNR = 33
        JMEI_SEQ = 34
        MDATA_NO = 35
        MIT_NO = 36
        MMEI_SEQ_for_JyuSumiFlUpd = 37
        DENKU_CD = 38
        Sou_JIGYOU_CD = 39
        KAZEI_CD = 40
        ZEIRIT = 41
        ZEIRIT_KBN = 42
        ZEIOFF = 43
        ZEI = 44
        SYUKKA_FL = 45
        SyukkaCnt = 46
        Hin_JIGYOU_CD = 47
        Hin_LOT_FL = 48
        Hin_TANI_JUR = 49
        Hin_HIRI_SUR = 50
        Hin_ZAIKO_YOUHI = 51
        Hin_GENKA_HOU = 52
        GenTnk_Standard = 53
        GenTnk_ZaikoTnk = 54
        GenTnk_Lot = 55
        HDATA_NO = 56
        LOT_IN_YMD = 57
        ''' <summary>
        ''' 58 is one past LOT_IN_YMD, which is 57, so Count_All counts every member from 0 through
        ''' 57.
        ''' </summary>
        Count_All = 58
    End Enum

    ''' <summary>
    ''' A newly declared value of this structure has every flag False, the Boolean default; only
    ''' Initialize turns them all True.
    ''' </summary>
    Private Structure typGamenKyoka
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public RowMov As Boolean
        Public DbKousin As Boolean
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    Private Structure typSyukkaByUriYmd
        Public URI_YMD As String
        Public URI_SUR As Decimal
        Public URI_JUR As Decimal
        Public Sub Initialize()
            URI_YMD = ""
            URI_SUR = 0D
            URI_JUR = 0D
        End Sub
    End Structure

    ''' <summary>
    ''' Syukka is a reference type, so copies of this structure share one list, and a value that
    ''' never had Initialize called holds Nothing there.
    ''' </summary>
    Private Structure typSyukkaByJMeiSeq
        Public JMEI_SEQ As Integer
        Public Syukka As List(Of typSyukkaByUriYmd)
        Public Sub Initialize()
            JMEI_SEQ = 0
            Syukka = New List(Of typSyukkaByUriYmd)
            Syukka.Clear()
        End Sub
    End Structure

    ''' <summary>
    ''' The totals are Decimal, so sums of amounts and tax keep exact decimal fractions; Initialize
    ''' zeroes all nine fields, LineCnt included.
    ''' </summary>
    Private Structure typBdTotal
        Public LineCnt As Integer
        Public GENKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KIN_Neb As Decimal
        Public ZEIOFF_Neb As Decimal
        Public ZEI_Neb As Decimal
        Public GAI_KIN As Decimal
        Public Sub Initialize()
            LineCnt = 0
            GENKA = 0D
            KIN = 0D
            ZEIOFF = 0D
            ZEI = 0D
            KIN_Neb = 0D
            ZEIOFF_Neb = 0D
            ZEI_Neb = 0D
            GAI_KIN = 0D
        End Sub
    End Structure

    ''' <summary>
    ''' MoveDenpyo fills JDATA_NO, MDATA_NO, GENKAKE_FL, TAX_PROC_FL and MEMO from the loaded header
    ''' and calls Initialize when the load fails; the other fields keep whatever they held.
    ''' </summary>
    Private Structure typTarget
        Public JDATA_NO As Integer
        Public MDATA_NO As Integer
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public MEMO As String
        Public SHIP_VIA As String
        Public VESSEL_NAME As String
        Public TUKA_CD As String
        Public GAI_TANKA_KETA As Integer
        Public GAI_KIN_KETA As Integer
        Public Sub Initialize()
            JDATA_NO = 0
            MDATA_NO = 0
            ' The defaults, Kake and SeiqSoto, match the tax selection MoveDenpyo shows when it
            ' clears the screen.
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            MEMO = ""
            SHIP_VIA = ""
            VESSEL_NAME = ""
            TUKA_CD = ""
            GAI_TANKA_KETA = 0
            GAI_KIN_KETA = 0
        End Sub
    End Structure

    Private Structure typKjnDate
        Public StartUpSysYmd As String
        Public TaxKjnYmd As String
        Public RateKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String
        Public DefaultDenYmd As String
        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    Private Structure typPreVal
        Public TaxKjnYmd As String
        Public RateKjnYmd As String
        Public GenkaKjnYmd As String
        Public Sub Initialize()
            TaxKjnYmd = ""
            RateKjnYmd = ""
            GenkaKjnYmd = ""
        End Sub
    End Structure

    Private Structure typNounyuKnskInitJoken
        Public JigyouCd As String
        Public TokskCd As String
        Public Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure

    Private Structure typHinKnskInitJoken
        Public JigyouCd As String
        Public TokskCd As String
        Public Sub Initialize()
            JigyouCd = ""
            TokskCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' JMEI_SEQ is a list so that one instruction can carry several line sequence numbers for the
    ''' same SIRSK_CD.
    ''' </summary>
    Private Structure typDoujiHtuSiji
        Public SyoriType As enmDoujiHtuType
        Public SIRSK_CD As String
        Public JMEI_SEQ As List(Of Integer)
        Public HDATA_NO As Integer
        Public Sub Initialize()
            SyoriType = enmDoujiHtuType.Add
            SIRSK_CD = ""
            JMEI_SEQ = New List(Of Integer)
            JMEI_SEQ.Clear()
            HDATA_NO = 0
        End Sub
    End Structure

    Private Structure typKanrenExist
        Public JyuSyukka As Boolean
        Public HtuHdBd As Boolean
        Public UriHdBd As Boolean
        Public SirHdBd As Boolean
        Public NskHdBd As Boolean
        Public Sub Initialize()
            JyuSyukka = False
            HtuHdBd = False
            UriHdBd = False
            SirHdBd = False
            NskHdBd = False
        End Sub
    End Structure

    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType
        Public MntYmd As String
        Public Result As bgKousinResult
        Public ErrMsg As String
        Public SaiWrnMsg As String
        Public DenNoMsg As String
        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control
        ''' <summary>
        ''' Result starts as Err and FocusRow and FocusCol start as -1, which is outside any
        ''' zero-based row or column index.
        ''' </summary>
        Public Sub Initialize()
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
        Public TaskType As bgKickType
        Public TargetPgId As String
        Public TargetPgNm As String
        Public TargetExeNm As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public DoujiHtuIdx As Integer
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            ' -1 is outside any zero-based list index, so it cannot be mistaken for the first
            ' entry.
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Unlike the other structures this one has no Initialize, so every permission starts False
    ''' until set.
    ''' </summary>
    Private Structure typKengen
        Public Syokai As Boolean
        Public Add As Boolean
        Public Edit As Boolean
        Public Delete As Boolean
    End Structure

#Region " 伝票番号移動 "

    ''---------------------------------------------------------------------------------
    '''  <summary>
    '''       伝票移動処理(←→)
    '''  </summary>
    '''  <param name="PI_ZengoFl">(I )0:前伝移動  1以上:後伝移動</param>
    '''  <history>
    '''    <hist date="2021/03/15">
    '''      新規作成
    '''    </hist>
    '''  </history>
    ''---------------------------------------------------------------------------------
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        ' Every exit, whether normal, early or from the Catch, shows a non-empty strErrMsg once in
        ' the Finally block; branches that show their own message clear it afterwards.
        Dim strErrMsg As String = ""                                                                '(O) エラーメッセージ用
        Dim intRc As Integer
        Dim lstJyuHd As New List(Of CLS_D06_Jyu.gtypJyuHd)

        Dim sb As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim strStartJyuNo As String = ""
        Dim strTargetJyuNo As String = ""

        Try

            strStartJyuNo = txtJyuNo.Text                                                           '開始対象伝票№

            ' A blank number becomes nine nines, so a previous search from an empty screen finds
            ' the highest number below nine nines.
            If strStartJyuNo.Trim = "" Then strStartJyuNo = "999999999"                             '伝票№が入っていない場合、大きな数値入れておく

            If PI_ZengoFl = 0 Then
                '***************
                '*  前伝票を探す
                '***************
                sb.Length = 0
                sb.AppendLine("SELECT ")
                sb.AppendLine("JYU_NO ")
                sb.AppendLine("FROM ")
                sb.AppendLine("D06_JYU_HD ")
                sb.AppendLine("WHERE ")
                ' The comparison is textual, so the start number is padded on the left to nine
                ' characters; for example "123" becomes six spaces and "123", which orders below "
                ' 124" as long as stored numbers have the same width.
                sb.AppendLine("JYU_NO < '" & Com06_ForSql(strStartJyuNo.Trim.PadLeft(9), False) & "' AND ")
                sb.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sb.AppendLine("ORDER BY ")
                sb.AppendLine("JYU_NO DESC ")

                ds = New DataSet
                Select Case gcnnMain.ExecuteAdapter(sb.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok                                                       'OK
                        ' The rows are sorted descending, so the first row is the nearest lower
                        ' number.
                        strTargetJyuNo = ds.Tables(0).Rows(0).Item("JYU_NO")
                    Case Com01Def.Com01Err.Inv                                                      'データ無し
                        strErrMsg = "一番前の伝票です。"                                            '(O) エラーメッセージ用
                        ' Exit Sub inside Try still runs Finally, which shows the message just
                        ' set.
                        Exit Sub
                    Case Else
                        strErrMsg = "受注データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            Else
                '***************
                '*  後伝票を探す
                '***************
                sb.Length = 0
                sb.AppendLine("SELECT ")
                sb.AppendLine("JYU_NO ")
                sb.AppendLine("FROM ")
                sb.AppendLine("D06_JYU_HD ")
                sb.AppendLine("WHERE ")
                ' Same query shape with > and ascending order, so the first row is the nearest
                ' higher number; a blank start of nine nines normally finds nothing and reaches
                ' the Inv branch.
                sb.AppendLine("JYU_NO > '" & Com06_ForSql(strStartJyuNo.Trim.PadLeft(9), False) & "' AND ")
                sb.AppendLine("KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")
                sb.AppendLine("ORDER BY ")
                sb.AppendLine("JYU_NO ASC ")

                ds = New DataSet
                Select Case gcnnMain.ExecuteAdapter(sb.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok                                                       'OK
                        strTargetJyuNo = ds.Tables(0).Rows(0).Item("JYU_NO")
                    Case Com01Def.Com01Err.Inv                                                      'データ無し
                        strErrMsg = "一番後の伝票です。"                                            '(O) エラーメッセージ用
                        Exit Sub
                    Case Else
                        strErrMsg = "受注データの読み込みに失敗しました。"
                        Exit Sub
                End Select
            End If

            '***************
            '*  見つけた伝票を表示する
            '***************
            Select Case m_Mode
                ' Leaving an add or edit screen asks for confirmation only while btnF5 is enabled;
                ' answering anything but Yes exits with strErrMsg empty, so nothing is shown and
                ' m_Mode is unchanged.
                Case MyMode.Add_1, MyMode.Add_2, _
                     MyMode.Edit_1, MyMode.Edit_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", _
                                        C_GAMEN_NAME, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    ' Add modes become Edit_1 here, because the screen will show an existing
                    ' record after the move.
                    m_Mode = MyMode.Edit_1

                ' InitErr matches neither case, so the mode is left as it is and the second Select
                ' below also does nothing.
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1

            End Select

            ' Initialize clears earlier conditions, and the from and to numbers are equal so the
            ' search returns only headers with that exact number; they are sorted newest DEN_YMD
            ' and JDATA_NO first.
            With m_clsJyu.m_Joken
                .Initialize()
                .JyuNo_Fr = strTargetJyuNo
                .JyuNo_To = strTargetJyuNo
                .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
            End With
            intRc = m_clsJyu.GetDenpyoLst(lstJyuHd, strErrMsg, True)
            Select Case intRc
                Case 0
                    Dim IntRowNo As Integer = 0

                    ' IntRowNo stays 0, the newest match, unless ShowSansyoForJyuNo changes it
                    ' while more than one header shares the number.
                    If lstJyuHd.Count > 1 Then
                        'あいまいさがある場合、選択ダイアログ表示
                        ShowSansyoForJyuNo(lstJyuHd, IntRowNo)
                    End If
                    With lstJyuHd(IntRowNo)
                        txtJyuNo.Text = .JYU_NO
                        txtMitNo.Text = .MIT_NO
                        ' Setting Modified to False after filling the boxes keeps the programmatic
                        ' text from looking like user input.
                        txtMitNo.Modified = False
                        txtTokskCd.Text = .TOKSK_CD
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    End With
                    With m_Target
                        .JDATA_NO = lstJyuHd(IntRowNo).JDATA_NO                         '見つけた伝票のヘッダデータNo退避(分割画面）
                        .MDATA_NO = lstJyuHd(IntRowNo).MDATA_NO                         '見つけた伝票のヘッダデータNo退避(見積画面）
                        .GENKAKE_FL = lstJyuHd(IntRowNo).GENKAKE_FL
                        .TAX_PROC_FL = lstJyuHd(IntRowNo).TAX_PROC_FL
                        .MEMO = lstJyuHd(IntRowNo).MEMO
                    End With
                ' On any nonzero result the header boxes and m_Target are cleared; code 15 skips
                ' the popup, every other code shows strErrMsg immediately.
                Case Else
                    txtJyuNo.Text = ""
                    txtMitNo.Text = ""
                    txtMitNo.Modified = False
                    txtTokskCd.Text = ""
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                    m_Target.Initialize()
                    If intRc <> 15 Then
                        MessageBox.Show(strErrMsg,
                                        C_GAMEN_NAME,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning)
                        ' Clearing the message stops Finally from showing it a second time.
                        strErrMsg = ""
                    End If
            End Select

            ' The number box is marked unmodified on both success and failure, and the title label
            ' is reset to its fixed text.
            txtJyuNo.Modified = False
            lblDenNo_Title.Text = "受注No"

            ' After the first Select, m_Mode is Edit_1, Delete_1 or unchanged, so edit goes on as
            ' Edit_2 and delete as Delete_2.
            Select Case m_Mode
                Case MyMode.Add_1, MyMode.Add_2, _
                     MyMode.Edit_1, MyMode.Edit_2
                    Call SubModeEdit_2(MyMode.Edit_2)

                Case MyMode.Delete_1, MyMode.Delete_2
                    Call SubModeEdit_2(MyMode.Delete_2)

            End Select

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message names its declaring type
            ' and MoveDenpyo.
            Dim CurrentProcedureName As String = st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

            strErrMsg = ex.Message & vbCrLf & vbCrLf & CurrentProcedureName
            Exit Sub

        Finally
            ' This single display point also covers the not-found and read-failure messages set in
            ' either search branch.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Warning)
        End Try

    End Sub

#End Region

End Class
