' Reads supplier master rows through the shared Com01 object, running the SQL text that
' FncMakeSqlRead returns. One GetSirsk overload copies each result row into a gtypSirsk through
' SetToStruct and fills a list the caller supplies. The other overload puts the rows straight into
' a table of a DataSet the caller supplies. Both overloads return 0 on success and pass
' Com01Def.Com01Err.Inv through unchanged. On any other failure they return -255 and put the
' reason in PO_ErrMsg. The constructor must get a Com01 that is not Nothing, since every query
' runs through it.
Option Explicit On

Imports System.Data.SqlClient
Imports Text = System.Text

Partial Public Class CLS_M42_Sirsk

#Region "変数・定数の宣言"
    Private Const C_CLASS_NAME As String = "CLS_M42_001"
    Private Const fncOk As Integer = 0


    ''' <summary>
    ''' Set by the constructor, which rejects Nothing. Both GetSirsk overloads call ExecuteAdapter
    ''' on it without checking it again, so replacing this public field with Nothing makes them fail
    ''' with a message instead of a result.
    ''' </summary>
    Public m_Com01 As Com01


    '------------------------------------------------------------------------------------------
    '   検索用変数(ini)
    '------------------------------------------------------------------------------------------
    '検索時の条件格納用
    Public m_Joken As gtypSearch


    '------------------------------------------------------------------------------------------
    '   データ格納用
    '------------------------------------------------------------------------------------------
    Private m_myData As New gtypSirsk     '取得した仕入先データ
    Private m_myOya As New gtypSirsk      '取得した親の仕入先データ


    ''' <summary>
    ''' Has no initializer, so ZanList returns Nothing until this field is assigned.
    ''' </summary>
    Private m_zanList As List(Of gtypSihskZan) '未済残高データリスト
    Public m_zanTrkSiji As New gtypSihskZanTrk 'DB更新用


#End Region

#Region "Class内変数 Getのみ"
    ''' <summary>
    ''' Has no setter. GetSirsk hands back its rows through its own arguments, not through this
    ''' property.
    ''' </summary>
    Public ReadOnly Property myData As gtypSirsk        '取得してきたデータを載せる
        Get
            Return m_myData
        End Get
    End Property
    Public ReadOnly Property OyaData As gtypSirsk        '親データ
        Get
            Return m_myOya
        End Get
    End Property
    Public ReadOnly Property ZanList As List(Of gtypSihskZan)
        Get
            Return m_zanList
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Throws at once when PI_Com01 is Nothing, so an instance cannot exist without a data-access
    ''' object.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M42_001初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If
        ' Resets the search conditions each time an instance is created, before any GetSirsk call
        ' can run.
        m_Joken.Initialize()
    End Sub

#Region "指定された仕入先データの読み込み(GetSirsk)"
    '機能      :指定された仕入先データを返す  単票用  タイミングは使用者が守る事！！
    '           (List版)
    '           現在の仕込先コードを基に読み込む
    '           キー変更項目を読み込み直す時は、Joken.SirskCdの値を変更しておいて下さい。
    '引数      :PO_DataList = データの格納先
    '         :PO_ErrMsg  出力  = エラーメッセージ
    '戻り値    :like Com0〜  :D=0 P<0 W>0
    '機能説明  :
    '備考      :
    Public Function GetSirsk(ByRef PO_DataList As List(Of gtypSirsk), _
                             ByRef PO_ErrMsg As String _
                             ) As Integer


        Dim intRtn As Com01Def.Com01Err
        Dim SQLStr As String = ""
        Dim dsSirsk As DataSet = Nothing
        Dim strTmp As New gtypSirsk

        ' Stays -255 on every early exit and on any exception. Only the Inv branch and the normal
        ' end overwrite it.
        GetSirsk = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing list is reported through PO_ErrMsg rather than thrown, so the caller must
            ' check both the return value and the message.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入先データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is emptied before the query runs. After a failed or Inv read it is left
            ' empty, not holding the previous results.
            PO_DataList.Clear()

            'SQL文の作成
            SQLStr = ""
            SQLStr = FncMakeSqlRead()

            '検索実行
            dsSirsk = New DataSet
            ' Passes an empty table name, and the loop below reads Tables(0), the first table in
            ' the new DataSet.
            intRtn = m_Com01.ExecuteAdapter(SQLStr, _
                                        dsSirsk, "")

            ' A negative result means the read failed, and -255 is returned. Inv is tested only in
            ' the non-negative branch, so it is passed back to the caller as a separate outcome.
            If intRtn < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Try
            Else
                If intRtn = Com01Def.Com01Err.Inv Then
                    GetSirsk = Com01Def.Com01Err.Inv
                    ' Disposed and cleared here so that Finally does not dispose it a second time.
                    ' No rows are added, so the list stays empty.
                    dsSirsk.Dispose() : dsSirsk = Nothing
                    Exit Try
                End If
            End If

            ' The same strTmp is used for every row. SetToStruct calls Initialize(False) first, so
            ' no value from the previous row carries over into the next one.
            For wr As Integer = 0 To dsSirsk.Tables(0).Rows.Count - 1
                SetToStruct(dsSirsk.Tables(0).Rows(wr), strTmp)
                PO_DataList.Add(strTmp)
            Next

            dsSirsk.Dispose() : dsSirsk = Nothing

            GetSirsk = 0

        Catch ex As Exception
            '例外発生時の処理

            Dim st As New StackTrace()
            ' Frame 0 is GetSirsk itself. The message therefore ends with this class's type name
            ' and "GetSirsk", each on its own line after a blank line.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & "" & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString() & "" & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            ' Disposes the DataSet on the paths that did not clear it, namely a failed read or an
            ' exception. Any error from Dispose is ignored so that the result already set is kept.
            Try
                If dsSirsk Is Nothing = False Then
                    dsSirsk.Dispose()
                End If
            Catch ex As Exception
                '例外を無視する場合の処理
            End Try
        End Try

    End Function ' GetSirsk

#End Region 'GetSirsk

#Region "SetToStruct DataTable ⇒ Structure"
    '機能      :DataTableから指定行のデータを構造体へ格納
    '引数      :PI_DataRow = データの格納元
    '           PO_Struct = データの格納先
    '戻り値    :無し
    '機能説明  :
    '備考      :
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSirsk)

        ' Clears the target before filling it, so every field is reset even though each column
        ' below is assigned.
        PO_Struct.Initialize(False)

        With PI_DataRow

            ' Each name must be a column of the result set. DataRow.Item with an unknown name
            ' throws, and the exception handler of the calling GetSirsk turns that into -255 with
            ' a message.
            PO_Struct.CD = .Item("SIRSK_CD")
            PO_Struct.KM = .Item("SIRSK_KM")
            PO_Struct.NM1 = .Item("SIRSK_NM1")
            PO_Struct.NM2 = .Item("SIRSK_NM2")
            PO_Struct.KEISYO_NM = .Item("KEISYO_NM")
            PO_Struct.RM = .Item("SIRSK_RM")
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
            PO_Struct.GENKAKE_FL = .Item("GENKAKE_FL")
            PO_Struct.TESUURYO_FL = .Item("TESUURYO_FL")
            PO_Struct.TEGATA_SITE = .Item("TEGATA_SITE")
            PO_Struct.CHU_PRN_FL = .Item("CHU_PRN_FL")
            PO_Struct.SIRSK_SYUBETU = .Item("SIRSK_SYUBETU")
            PO_Struct.SIRSK_KBN1 = .Item("SIRSK_KBN1")
            PO_Struct.SIRSK_KBN2 = .Item("SIRSK_KBN2")
            PO_Struct.SIRSK_KBN3 = .Item("SIRSK_KBN3")
            PO_Struct.SIRSK_KBN4 = .Item("SIRSK_KBN4")
            PO_Struct.SIRSK_KBN5 = .Item("SIRSK_KBN5")
            PO_Struct.KNG_HSU_FL = .Item("KNG_HSU_FL")
            PO_Struct.JIGYOU_CD = .Item("JIGYOU_CD")
            PO_Struct.JIGYOU_RM = .Item("JIGYOU_RM")
            PO_Struct.EIG_TNT_CD = .Item("EIG_TNT_CD")
            PO_Struct.EIG_TNT_RM = .Item("EIG_TNT_RM")
            PO_Struct.GAIKOKU_FL = .Item("GAIKOKU_FL")
            PO_Struct.SIRSK_BNR_CD1 = .Item("SIRSK_BNR_CD1")
            PO_Struct.SIRSK_BNR_NM1 = .Item("SIRSK_BNR_NM1")
            PO_Struct.SIRSK_BNR_CD2 = .Item("SIRSK_BNR_CD2")
            PO_Struct.SIRSK_BNR_NM2 = .Item("SIRSK_BNR_NM2")
            PO_Struct.SIRSK_BNR_CD3 = .Item("SIRSK_BNR_CD3")
            PO_Struct.SIRSK_BNR_NM3 = .Item("SIRSK_BNR_NM3")
            PO_Struct.SIRSK_BNR_CD4 = .Item("SIRSK_BNR_CD4")
            PO_Struct.SIRSK_BNR_NM4 = .Item("SIRSK_BNR_NM4")
            PO_Struct.SIRSK_BNR_CD5 = .Item("SIRSK_BNR_CD5")
            PO_Struct.SIRSK_BNR_NM5 = .Item("SIRSK_BNR_NM5")
            PO_Struct.OYA_FL = .Item("OYA_FL")
            PO_Struct.SIHSK_CD = .Item("SIHSK_CD")
            PO_Struct.SIHSK_RM = .Item("SIHSK_RM")
            PO_Struct.TKA_SYURUI = .Item("TKA_SYURUI")
            PO_Struct.TKA_KAKE_RATE = .Item("TKA_KAKE_RATE")
            PO_Struct.TAX_PROC_FL = .Item("TAX_PROC_FL")
            PO_Struct.TAX_HSU_FL = .Item("TAX_HSU_FL")
            PO_Struct.KOZA_CD = .Item("KOZA_CD")
            PO_Struct.KOZA_NM = .Item("KOZA_NM")
            PO_Struct.KOZA_SYU = .Item("KOZA_SYU")
            PO_Struct.SOUSAI_TOKSK_CD = .Item("SOUSAI_TOKSK_CD")
            PO_Struct.SOUSAI_TOKSK_RM = .Item("SOUSAI_TOKSK_RM")
            PO_Struct.TUKA_CD = .Item("TUKA_CD")
            PO_Struct.TUKA_NM = .Item("TUKA_NM")
            PO_Struct.BIKOU = .Item("BIKOU")
            PO_Struct.BIKOU2 = .Item("BIKOU2")
            PO_Struct.BIKOU3 = .Item("BIKOU3")
            PO_Struct.SIYO_KBN = .Item("SIYO_KBN")
            PO_Struct.SHA_SIM_YMD = .Item("SHA_SIM_YMD")
            PO_Struct.SHA_FL = .Item("SHA_FL")
            PO_Struct.FB_FL = .Item("FB_FL")
            PO_Struct.FB_BANK_CD = .Item("FB_BANK_CD")
            PO_Struct.FB_BANK_NM = .Item("FB_BANK_NM")
            PO_Struct.FB_BANK_KN = .Item("FB_BANK_KN")
            PO_Struct.FB_SITEN_CD = .Item("FB_SITEN_CD")
            PO_Struct.FB_SITEN_NM = .Item("FB_SITEN_NM")
            PO_Struct.FB_SITEN_KN = .Item("FB_SITEN_KN")
            PO_Struct.FB_KOZA_NO = .Item("FB_KOZA_NO")
            PO_Struct.FB_KOZA_SYU = .Item("FB_KOZA_SYU")
            PO_Struct.FB_KOZA_KN = .Item("FB_KOZA_KN")
            PO_Struct.FB_TAKO_FL = .Item("FB_TAKO_FL")
            PO_Struct.FB_TESURYO_FL = .Item("FB_TESURYO_FL")
            PO_Struct.FB_TESURYO = .Item("FB_TESURYO")
            PO_Struct.FB_FURI_HOU_FL = .Item("FB_FURI_HOU_FL")
            ' CDate turns the column into a Date. InvariantInfo keeps the "/" and ":" separators
            ' literal whatever the current culture is. All parts are zero-padded and the hour uses
            ' the 24-hour clock, so nine o'clock five minutes and three seconds in the evening
            ' gives "21:05:03".
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Formatted the same way as TRK_YMD, so the two timestamps can be compared as strings
            ' of the same width.
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
            PO_Struct.INPMAN_NM = .Item("INPMAN_NM")

        End With


    End Sub 'SetToStruct
#End Region

#Region "指定された仕入先データの読み込み(GetSirsk)"
    '機能      :指定された仕入先データを返す  単票用  タイミングは使用者が守る事！！
    '           (DataSet版)
    '           現在の仕込先コードを基に読み込む
    '           キー変更項目を読み込み直す時は、Joken.SirskCdの値を変更しておいて下さい。
    '引数      :ds = データの格納先
    '         :PO_ErrMsg  出力  = エラーメッセージ
    '戻り値    :like Com0〜  :D=0 P<0 10=項目数＞表示域◆中身有
    '機能説明  :
    '備考      :
    Public Function GetSirsk(ByRef PO_Ds As DataSet, _
                             ByRef PI_TableNm As String, _
                             ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim SQLStr As String = ""

        ' Has the same return rules as the list overload: 0 on success, Inv passed through, and
        ' -255 for every other failure.
        GetSirsk = -255
        Try

            PO_ErrMsg = ""

            ' Unlike the list overload, nothing here empties PO_Ds. The rows are added into
            ' whatever the caller's DataSet already holds.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "仕入先データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文の作成
            SQLStr = ""
            SQLStr = FncMakeSqlRead()


            '検索実行
            intRtn = m_Com01.ExecuteAdapter(SQLStr, PO_Ds, PI_TableNm)

            If intRtn < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Try
            Else
                ' On Inv the method returns before reaching success. Whatever ExecuteAdapter left
                ' in PO_Ds is kept.
                If intRtn = Com01Def.Com01Err.Inv Then
                    GetSirsk = Com01Def.Com01Err.Inv
                    Exit Try
                End If
            End If


            '正常終了
            GetSirsk = 0
        Catch ex As Exception
            '例外発生時の処理

            Dim st As New StackTrace()
            ' Builds the same message as the list overload. Frame 0 is this GetSirsk, so the
            ' message names this class and "GetSirsk".
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & "" & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString() & "" & vbCrLf _
                                   & sf.GetMethod().Name
        End Try

    End Function ' GetSirsk
#End Region 'GetSirsk


End Class
