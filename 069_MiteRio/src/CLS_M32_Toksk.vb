' Reads rows from the master table queried by the SQL that FncMakeSqlRead builds, running it
' through the shared Com01 object. The rows are either copied into a list of gtypToksk values or
' left in a DataSet that the caller supplies. Both GetToksk overloads return 0 on success and 15
' when ExecuteAdapter reports Com01Err.Inv. On any failure they return -255 and set PO_ErrMsg. The
' list overload passes each row to SetToStruct, which maps columns by name and turns four date
' columns into invariant-culture strings. A Com01 must be given to the constructor, because both
' overloads call through m_Com01 without checking it again.
Option Explicit On
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient

Partial Public Class CLS_M32_Toksk
    ''' <summary>
    ''' Placed at the front of the constructor's error text so the failing class can be identified.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M32_Toksk"

    ''' <summary>
    ''' Set once by the constructor, which refuses Nothing; both GetToksk overloads run their SQL
    ''' through it.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' Public so callers can set search conditions; the constructor calls Initialize on it for
    ''' every new instance.
    ''' </summary>
    Public m_Joken As gtypSearch

    Private m_myData As gtypToksk
    Private m_myOya As gtypToksk
    Private m_zanList As List(Of gtypSeqskZan)

    Public ReadOnly Property myData As gtypToksk
        Get
            Return Me.m_myData
        End Get
    End Property

    Public ReadOnly Property OyaData As gtypToksk
        Get
            Return Me.m_myOya
        End Get
    End Property

    ''' <summary>
    ''' Returns the list reference itself, so a caller that adds or removes items changes the
    ''' class's own list.
    ''' </summary>
    Public ReadOnly Property ZanList As List(Of gtypSeqskZan)
        Get
            Return m_zanList
        End Get
    End Property

    ''' <summary>
    ''' PI_Com01 is passed ByRef but only read. A Nothing argument throws at once, so no instance is
    ''' ever created without m_Com01 set.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        Else
            Me.m_Com01 = PI_Com01
        End If

        Me.m_Joken.Initialize()

    End Sub
    ''' <summary>
    ''' 複数行取得
    ''' </summary>
    ''' <param name="PO_DataList"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetToksk(ByRef PO_DataList As List(Of gtypToksk), ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255 so that every Exit Try path and the Catch leave that value as the result;
        ' only the explicit Return 0 and the Inv branch replace it.
        GetToksk = -255

        Dim strSql As String = ""
        Dim ds As DataSet = Nothing
        Dim structData As New gtypToksk

        Try

            PO_ErrMsg = ""

            ' A Nothing list is reported, not thrown. An existing list is emptied before the read,
            ' so it holds only this read's rows and stays empty if the read fails or returns Inv.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先データを設定するリストがNothingです"
                Exit Try
            Else
                'すべてクリア
                PO_DataList.Clear()
            End If

            strSql = ""
            strSql = FncMakeSqlRead()

            Dim iRtn As Com01Def.Com01Err
            '読込実行
            ds = New DataSet
            ' Fills a new local DataSet; the loop below reads the first table by index, not by the
            ' name passed here.
            iRtn = Me.m_Com01.ExecuteAdapter(strSql, ds, "")
            ' Negative codes are tested first, so the Inv branch is reached only when Com01Err.Inv
            ' is zero or above; in that case the result is 15 and the list stays empty.
            If iRtn < 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                GetToksk = 15
                ' Setting ds to Nothing after Dispose keeps the Finally block from disposing it a
                ' second time; the success path below does the same.
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            '行数分ループ
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                '構造体に格納
                Me.SetToStruct(ds.Tables(0).Rows(i), structData)

                ' structData is reused for every row. SetToStruct starts by calling
                ' Initialize(False) on it, so no field from the previous row carries over into the
                ' next.
                PO_DataList.Add(structData)
            Next

            'メモリー開放
            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            ' The result stays -255 here. Frame 0 of a new StackTrace is this method, so the
            ' message gives the exception text, then this method's type and the name GetToksk.
            Dim stTrace As New System.Diagnostics.StackTrace()
            ' 現在のスタック トレースを取得
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ' 現在のメソッドに関する情報を取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                            stFrame.GetMethod.Name
        Finally
            ' Disposes ds only on paths that leave before it was set to Nothing, namely the failed
            ' read and the exception. A Dispose error is swallowed so it cannot replace the result
            ' or the message already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try

    End Function
    ''' <summary>
    ''' データテーブルを構造体に変換する
    ''' </summary>
    ''' <param name="PI_DataRow"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Private Sub SetToStruct( _
                    ByRef PI_DataRow As DataRow, _
                    ByRef PO_Struct As gtypToksk)


        ' Resets the struct before mapping, so fields from a previously filled row do not survive
        ' into this one.
        PO_Struct.Initialize(False)

        With PI_DataRow
            ' Each column is looked up by name, so a result set missing any of these names makes
            ' Item throw; GetToksk's Catch then turns that into an error with -255. Values come in
            ' as Object and are converted on assignment, so each column must convert to its
            ' field's type.
            PO_Struct.CD = .Item("TOKSK_CD")
            PO_Struct.KM = .Item("TOKSK_KM")
            PO_Struct.NM1 = .Item("TOKSK_NM1")
            PO_Struct.NM2 = .Item("TOKSK_NM2")
            PO_Struct.KEISYO_NM = .Item("KEISYO_NM")
            PO_Struct.RM = .Item("TOKSK_RM")

            PO_Struct.YAYOI_HJO = .Item("YAYOI_HJO")
            PO_Struct.BUGYO_TORISK = .Item("BUGYO_TORISK")
            PO_Struct.DAIJIN_HJO = .Item("DAIJIN_HJO")

            PO_Struct.TIKU_CD = .Item("TIKU_CD")
            PO_Struct.TIKU_NM = .Item("TIKU_NM")

            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.ADR1 = .Item("ADR1")
            PO_Struct.ADR2 = .Item("ADR2")
            PO_Struct.ADR3 = .Item("ADR3")
            PO_Struct.ADR4 = .Item("ADR4")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.FAXNO = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")
            PO_Struct.URL = .Item("URL")
            PO_Struct.GOTANTOU = .Item("GOTANTOU")

            PO_Struct.SIME_TYPE = .Item("SIME_TYPE")
            PO_Struct.KAISYU_CD_TUDO = .Item("KAISYU_CD_TUDO")
            PO_Struct.KAISYU_NM_TUDO = .Item("KAISYU_NM_TUDO")
            PO_Struct.SIME_YMD1 = .Item("SIME_YMD1")
            PO_Struct.KAISYU_CD1 = .Item("KAISYU_CD1")
            PO_Struct.KAISYU_NM1 = .Item("KAISYU_NM1")
            PO_Struct.SIME_YMD2 = .Item("SIME_YMD2")
            PO_Struct.KAISYU_CD2 = .Item("KAISYU_CD2")
            PO_Struct.KAISYU_NM2 = .Item("KAISYU_NM2")
            PO_Struct.SIME_YMD3 = .Item("SIME_YMD3")
            PO_Struct.KAISYU_CD3 = .Item("KAISYU_CD3")
            PO_Struct.KAISYU_NM3 = .Item("KAISYU_NM3")
            PO_Struct.CHUKET_MD = .Item("CHUKET_MD")
            PO_Struct.CHUKET_KAISYU_CD = .Item("CHUKET_KAISYU_CD")
            PO_Struct.CHUKET_KAISYU_NM = .Item("CHUKET_KAISYU_NM")
            PO_Struct.HONKET_MD = .Item("HONKET_MD")
            PO_Struct.HONKET_KAISYU_CD = .Item("HONKET_KAISYU_CD")
            PO_Struct.HONKET_KAISYU_NM = .Item("HONKET_KAISYU_NM")

            PO_Struct.GENKAKE_FL = .Item("GENKAKE_FL")
            PO_Struct.TESUURYO_FL = .Item("TESUURYO_FL")
            PO_Struct.TEGATA_SITE = .Item("TEGATA_SITE")
            PO_Struct.MIT_PRN_FL = .Item("MIT_PRN_FL")
            PO_Struct.NHN_PRN_FL = .Item("NHN_PRN_FL")
            PO_Struct.GAI_JYU_PRN_FL = .Item("GAI_JYU_PRN_FL")

            PO_Struct.UNSOU_CD = .Item("UNSOU_CD")
            PO_Struct.UNSOU_NM = .Item("UNSOU_NM")
            PO_Struct.SOUFU_CD = .Item("SOUFU_CD")
            PO_Struct.SOUFU_RM = .Item("SOUFU_RM")
            PO_Struct.SEK_PRN_FL = .Item("SEK_PRN_FL")

            PO_Struct.TOKSK_SYUBETU = .Item("TOKSK_SYUBETU")
            PO_Struct.TOKSK_KBN1 = .Item("TOKSK_KBN1")
            PO_Struct.TOKSK_KBN2 = .Item("TOKSK_KBN2")
            PO_Struct.TOKSK_KBN3 = .Item("TOKSK_KBN3")
            PO_Struct.TOKSK_KBN4 = .Item("TOKSK_KBN4")
            PO_Struct.TOKSK_KBN5 = .Item("TOKSK_KBN5")

            PO_Struct.KNG_HSU_FL = .Item("KNG_HSU_FL")
            PO_Struct.JIGYOU_CD = .Item("JIGYOU_CD")
            PO_Struct.JIGYOU_RM = .Item("JIGYOU_RM")
            PO_Struct.EIG_TNT_CD = .Item("EIG_TNT_CD")
            PO_Struct.EIG_TNT_RM = .Item("EIG_TNT_RM")
            PO_Struct.GAIKOKU_FL = .Item("GAIKOKU_FL")

            PO_Struct.TOKSK_BNR_CD1 = .Item("TOKSK_BNR_CD1")
            PO_Struct.TOKSK_BNR_NM1 = .Item("TOKSK_BNR_NM1")
            PO_Struct.TOKSK_BNR_CD2 = .Item("TOKSK_BNR_CD2")
            PO_Struct.TOKSK_BNR_NM2 = .Item("TOKSK_BNR_NM2")
            PO_Struct.TOKSK_BNR_CD3 = .Item("TOKSK_BNR_CD3")
            PO_Struct.TOKSK_BNR_NM3 = .Item("TOKSK_BNR_NM3")
            PO_Struct.TOKSK_BNR_CD4 = .Item("TOKSK_BNR_CD4")
            PO_Struct.TOKSK_BNR_NM4 = .Item("TOKSK_BNR_NM4")
            PO_Struct.TOKSK_BNR_CD5 = .Item("TOKSK_BNR_CD5")
            PO_Struct.TOKSK_BNR_NM5 = .Item("TOKSK_BNR_NM5")

            PO_Struct.OYA_FL = .Item("OYA_FL")

            PO_Struct.SEQSK_CD = .Item("SEQSK_CD")
            PO_Struct.SEQSK_RM = .Item("SEQSK_RM")
            PO_Struct.NYUKIN_GRP_KBN = .Item("NYUKIN_GRP_KBN")
            PO_Struct.TKA_SYURUI = .Item("TKA_SYURUI")
            PO_Struct.TKA_KAKE_RATE = .Item("TKA_KAKE_RATE")
            PO_Struct.TAX_PROC_FL = .Item("TAX_PROC_FL")
            PO_Struct.TAX_HSU_FL = .Item("TAX_HSU_FL")
            PO_Struct.KOZA_CD = .Item("KOZA_CD")
            PO_Struct.KOZA_NM = .Item("KOZA_NM")
            PO_Struct.KOZA_SYU = .Item("KOZA_SYU")
            PO_Struct.SOUSAI_SIRSK_CD = .Item("SOUSAI_SIRSK_CD")
            PO_Struct.SOUSAI_SIRSK_RM = .Item("SOUSAI_SIRSK_RM")
            PO_Struct.IRAININ_NM = .Item("IRAININ_NM")

            PO_Struct.JIDO_HIKI_YOUHI = .Item("JIDO_HIKI_YOUHI")
            PO_Struct.JIDO_HIKI_KOZA_FL = .Item("JIDO_HIKI_KOZA_FL")
            PO_Struct.JIDO_BANK_CD = .Item("JIDO_BANK_CD")
            PO_Struct.JIDO_BANK_NM = .Item("JIDO_BANK_NM")
            PO_Struct.JIDO_SITEN_CD = .Item("JIDO_SITEN_CD")
            PO_Struct.JIDO_SITEN_NM = .Item("JIDO_SITEN_NM")
            PO_Struct.JIDO_KOZA_SYU = .Item("JIDO_KOZA_SYU")
            PO_Struct.JIDO_KOZA_NO = .Item("JIDO_KOZA_NO")
            PO_Struct.JIDO_MEIGI = .Item("JIDO_MEIGI")

            PO_Struct.TUKA_CD = .Item("TUKA_CD")
            PO_Struct.TUKA_NM = .Item("TUKA_NM")
            PO_Struct.YSN_T_DAY = .Item("YSN_T_DAY")
            PO_Struct.YSN_T_GAK = .Item("YSN_T_GAK")
            PO_Struct.YSN_R_DAY = .Item("YSN_R_DAY")
            PO_Struct.YSN_R_GAK = .Item("YSN_R_GAK")

            PO_Struct.BIKOU = .Item("BIKOU")
            PO_Struct.BIKOU2 = .Item("BIKOU2")
            PO_Struct.BIKOU3 = .Item("BIKOU3")

            PO_Struct.WR_USER_NAME = .Item("WR_USER_NAME")
            PO_Struct.SIYO_KBN = .Item("SIYO_KBN")

            PO_Struct.SEIQ_SIM_YMD = .Item("SEIQ_SIM_YMD")
            ' SIME_TIME and KAKUTEI_TIME are cut to the minute, while TRK_YMD and MNT_YMD below
            ' keep seconds: a stored time of 13:07:59 gives "13:07" here but "13:07:59" there.
            ' InvariantInfo keeps the separators as / and : under any current culture.
            PO_Struct.SIME_TIME = CDate(.Item("SIME_TIME")).ToString("yyyy/MM/dd HH:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.SEIQ_KAKUTEI_YMD = .Item("SEIQ_KAKUTEI_YMD")
            PO_Struct.KAKUTEI_TIME = CDate(.Item("KAKUTEI_TIME")).ToString("yyyy/MM/dd HH:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.SEIQ_FL = .Item("SEIQ_FL")

            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
            PO_Struct.INPMAN_NM = .Item("INPMAN_NM")

        End With

    End Sub
    ''' <summary>
    ''' 複数行取得
    ''' SqlCommandでのキャッシュ制御用に用意
    ''' </summary>
    ''' <param name="PO_Ds"></param>
    ''' <param name="PI_TableNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetToksk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Uses the same -255 preset and result codes as the list overload. Here the rows go
        ' straight into the caller's DataSet under PI_TableNm, and nothing is disposed, so the
        ' DataSet stays with the caller.
        GetToksk = -255

        Dim strSql As String = ""

        Try

            PO_ErrMsg = ""
            ' Unlike the list overload, nothing is cleared first, so tables already in the
            ' caller's DataSet remain.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "得意先データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSql = ""
            strSql = FncMakeSqlRead()

            Dim iRtn As Com01Def.Com01Err
            '読込実行
            iRtn = Me.m_Com01.ExecuteAdapter(strSql, PO_Ds, PI_TableNm)
            If iRtn < 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                ' Returns 15 with PO_ErrMsg left as the empty string set above.
                Return 15
            End If



            Return 0

        Catch ex As Exception
            ' Builds the same message layout as the list overload's Catch; with no Finally here,
            ' the result stays -255.
            Dim stTrace As New System.Diagnostics.StackTrace()
            ' 現在のスタック トレースを取得
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ' 現在のメソッドに関する情報を取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            stFrame.GetMethod.ReflectedType.ToString() & vbCrLf & _
                            stFrame.GetMethod.Name
        End Try

    End Function


End Class
'*************************************************************************************
'**  処理概要：得意先マスタ取得処理
'**              機能：DB
'*************************************************************************************
