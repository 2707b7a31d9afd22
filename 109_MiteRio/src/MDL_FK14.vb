' Loads the tax category master into an array of category records, each carrying its rate periods,
' and looks up the rate in force for a category code and slip date. FK14_SetKazeiInfo runs one
' joined query of header and detail rows and groups consecutive rows by trimmed KAZEI into
' PO_Kazei. FK14_GetZeirit searches that array, so it needs one that FK14_SetKazeiInfo has filled.
' Both rely on the query order: codes arrive grouped, and within a code the SEKOU values arrive
' newest first.
Option Explicit On

Imports System.Data.Common

Module MDL_FK14

    ''' <summary>
    ''' Title of the warning box that FK14_GetZeirit shows when it catches an exception.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "課税区分情報取得"

    ''' <summary>
    ''' One rate period. The dates are kept as trimmed strings, and the national and local rates as
    ''' integers.
    ''' </summary>
    Public Structure gtypFK14Zeirit
        Public SEKOU As String                                      '施工日
        Public END_YMD As String                                    '失効日
        Public ZEIRIT As Integer                                    '税率
        Public TIHOURT As Integer                                   '地方消費税率
    End Structure
    ''' <summary>
    ''' One tax category. Its Meis hold the periods in the order they were loaded, latest SEKOU at
    ''' index 0.
    ''' </summary>
    Public Structure gtypFK14Kazei
        Public KAZEI As String                                      '課税区分
        Public ZEIBUN As Integer                                    '税分
        Public KAZEI_NM As String                                   '課税区分名
        Public KAZEI_RM As String                                   '課税区分略名
        Public ZEIRIT_KBN As FKDef.genmZeiRitKbn                    '税率区分
        Public HUKBN As Integer                                     '不課税区分
        Public Meis() As gtypFK14Zeirit                             '税率情報明細
    End Structure

    '========================================================================================
    'Function   : FK14_SetKazeiInfo
    '
    '処理概要   : 課税区分情報を取得する
    '========================================================================================
    Public Function FK14_SetKazeiInfo(ByRef PO_Kazei() As gtypFK14Kazei _
                                    , ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 after an exception or a read failure other than Inv. 15 means Inv, and 0
        ' means success.
        Dim intRetCode As Integer = -255
        Dim com1Ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim SelDs As DataSet = Nothing
        Dim KazeiKey As String = ""
        Dim i As Integer
        Dim Index As Integer
        Dim UbInd As Integer

        Try
            PO_ErrMsg = ""
            PO_Kazei = Nothing

            ' Starts at -1 so the first group opens at index 0.
            Index = -1
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''
            '   SQL文の編集
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''
            strSQL = ""
            strSQL &= "SELECT"
            strSQL &= " KH.*,"
            strSQL &= " KB.SEKOU, KB.END_YMD, KB.ZEIRIT, KB.TIHOURT "
            strSQL &= "FROM"
            strSQL &= " M01_KAZEI_HD AS KH "
            strSQL &= "  INNER JOIN M01_KAZEI_BD AS KB"
            strSQL &= "   ON (KH.KAZEI = KB.KAZEI) "
            strSQL &= "WHERE"
            strSQL &= " KH.SIKBN = 1 "
            strSQL &= "ORDER BY"
            ' Both the grouping loop and FK14_GetZeirit depend on this order.
            strSQL &= " KH.KAZEI ASC, KB.SEKOU DESC "


            SelDs = New DataSet
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''
            '   抽出
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''
            com1Ret = gcnnMain.ExecuteAdapter(strSQL, SelDs, "")
            ' Inv returns 15 with no message. Any other failure sets a message and keeps -255.
            If com1Ret <> Com01Def.Com01Err.Ok Then
                If com1Ret = Com01Def.Com01Err.Inv Then
                    intRetCode = 15
                Else
                    PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            'データの設定
            For i = 0 To SelDs.Tables(0).Rows.Count - 1
                ' A change of code opens a new record. Example: rows A/20191001, A/20140401,
                ' B/20140401 give PO_Kazei(0) with Meis(0..1) and PO_Kazei(1) with Meis(0).
                If Trim(SelDs.Tables(0).Rows(i).Item("KAZEI")) <> KazeiKey Then
                    Index += 1
                    ' Reset so the first detail row of each group lands at Meis(0).
                    UbInd = -1
                    ReDim Preserve PO_Kazei(Index)
                    With PO_Kazei(Index)
                        .KAZEI = Trim(SelDs.Tables(0).Rows(i).Item("KAZEI"))
                        .ZEIBUN = CInt(SelDs.Tables(0).Rows(i).Item("ZEIBUN"))
                        .KAZEI_NM = Trim(SelDs.Tables(0).Rows(i).Item("KAZEI_NM"))
                        .KAZEI_RM = Trim(SelDs.Tables(0).Rows(i).Item("KAZEI_RM"))
                        .ZEIRIT_KBN = CType(SelDs.Tables(0).Rows(i).Item("ZEIRIT_KBN"), FKDef.genmZeiRitKbn)
                        .HUKBN = CInt(SelDs.Tables(0).Rows(i).Item("HUKBN"))

                        ' Starting from Nothing, the ReDim Preserve below creates a fresh
                        ' one-element array.
                        .Meis = Nothing
                        KazeiKey = Trim(SelDs.Tables(0).Rows(i).Item("KAZEI"))
                    End With
                End If

                '情報件数をカウント(課税区分毎)
                UbInd += 1
                '配列の追加
                ReDim Preserve PO_Kazei(Index).Meis(UbInd)

                With PO_Kazei(Index).Meis(UbInd)
                    .SEKOU = Trim(SelDs.Tables(0).Rows(i).Item("SEKOU"))
                    .END_YMD = Trim(SelDs.Tables(0).Rows(i).Item("END_YMD"))
                    .ZEIRIT = CInt(SelDs.Tables(0).Rows(i).Item("ZEIRIT"))
                    .TIHOURT = CInt(SelDs.Tables(0).Rows(i).Item("TIHOURT"))
                End With
            Next

            'データセットの開放
            SelDs.Dispose()
            SelDs = Nothing
            ' A query with no rows also returns 0, with PO_Kazei left as Nothing.
            intRetCode = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names its declaring type and method name
            ' after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                st.GetMethod.Name
            Exit Try
        Finally
            Try
                If Not SelDs Is Nothing Then
                    SelDs.Dispose()
                End If
                ' On any failure the output is discarded, so the caller never receives a partly
                ' filled array.
                If intRetCode <> 0 Then
                    PO_Kazei = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try

        End Try
        Return intRetCode
    End Function

    '========================================================================================
    'Function   : FK14_GetZeirit
    '
    '処理概要   : 指定日付の課税区分一覧の中から一致する課税区分情報を抽出し、税率を返す
    '========================================================================================
    Public Function FK14_GetZeirit(ByRef PI_Kazei() As gtypFK14Kazei _
                                    , ByVal PI_KazeiCd As String _
                                    , ByVal PI_DenYmd As String) As Integer
        ' 0 is returned when no code matches or no period starts on or before the date.
        Dim intRet As Integer = 0
        Dim ErrMsg As String = ""

        Try
            Dim index As Integer
            Dim j As Integer
            ' Trimmed to match the trimmed codes and dates stored by FK14_SetKazeiInfo.
            PI_KazeiCd = Trim(PI_KazeiCd)
            PI_DenYmd = Trim(PI_DenYmd)

            For index = 0 To PI_Kazei.Length - 1
                If PI_Kazei(index).KAZEI = PI_KazeiCd Then
                    ' An empty date takes Meis(0), which is the period with the latest SEKOU.
                    If PI_DenYmd = "" Then
                        intRet = PI_Kazei(index).Meis(0).ZEIRIT
                        Exit For
                    End If

                    For j = 0 To PI_Kazei(index).Meis.Length - 1
                        '伝票日付が明細の施工日より後ろであれば
                        '指定日付の示す明細情報となる
                        If PI_Kazei(index).Meis(j).SEKOU <= PI_DenYmd Then
                            intRet = PI_Kazei(index).Meis(j).ZEIRIT
                            ' This leaves only the inner loop, and scanning continues through the
                            ' remaining categories.
                            Exit For
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                st.GetMethod.Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                ' If PI_Kazei is Nothing, the Length access throws. That ends up here, and the
                ' function returns 0.
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRet
    End Function
End Module
