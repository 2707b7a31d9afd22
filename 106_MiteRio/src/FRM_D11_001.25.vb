' Loads one record with m_clsToksk.GetOneToksk, resolves a second record m_Seqsk from the code
' passed in or from the first record, and copies m_Seqsk's closing-day and collection fields into
' m_SimeYmdChkArgs. The return code and any message come out of a single Try block, and a Finally
' shows the message.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports MiteRio.CLS_M32_Toksk
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    '''得意先マスタの読込
    ''' </summary>
    ''' <param name="PI_TokskCd">[I/ ]得意先コード</param>
    ''' <param name="PI_SeqskCd">[I/ ]請求先コード</param>
    ''' <returns>0=成功 それ以外は失敗 15=該当なし</returns>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String, ByVal PI_SeqskCd As String, _
                                    Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        ' Stays -255 for every failure except a missing first record (15); only a full pass sets
        ' 0.
        GetTokskStruct = -255
        Dim RtnSts As Integer
        Dim RtnMsg As String = ""

        Try
            ' Clearing all three first means an early exit leaves them empty rather than holding
            ' the previous call's data.
            m_Toksk.Initialize(False)
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)

            RtnSts = m_clsToksk.GetOneToksk(PI_TokskCd, RtnMsg, PI_FindSiyoKbn)
            If RtnSts = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                ' Other nonzero statuses keep -255; the lookup's message in RtnMsg is shown by the
                ' Finally.
                If RtnSts = 15 Then
                    GetTokskStruct = RtnSts
                End If
                Exit Try
            End If

            '自己請求の場合は得意先マスタと請求マスタの内容は同一
            If PI_SeqskCd.Trim = "" Then
                m_Seqsk = m_clsToksk.OyaData

            ElseIf PI_SeqskCd.Trim = PI_TokskCd.Trim Then
                m_Seqsk = m_Toksk

            ElseIf PI_SeqskCd.Trim = m_Toksk.SEQSK_CD.Trim Then
                m_Seqsk = m_clsToksk.OyaData

            Else
                ' Uses All rather than PI_FindSiyoKbn, so the usage flag does not filter this
                ' record; m_Toksk was already copied out of myData before this call.
                RtnSts = m_clsToksk.GetOneToksk(PI_SeqskCd, RtnMsg, MstDef.defFindSiyoKbn.All)
                If RtnSts = 0 Then
                    m_Seqsk = m_clsToksk.myData
                Else
                    ' Here 15 gets a fixed message, but the return value stays -255, not 15.
                    If RtnSts = 15 Then
                        RtnMsg = "システムエラーです。" & vbNewLine & "処理対象の売上データの請求先のマスタのデータが削除されています。"
                    End If
                    Exit Try
                End If

            End If

            With m_SimeYmdChkArgs
                .SIME_TYPE = m_Seqsk.SIME_TYPE
                .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)

                ' Slots 1–3 hold the day padded to two digits (5 becomes "05", 25 stays "25");
                ' slot 0 has only the KAISYU_*_TUDO values.
                .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)

                .SIME_YMD(2) = CStr(m_Seqsk.SIME_YMD2).PadLeft(2, "0"c)
                .KAISYU_CD(2) = Trim(m_Seqsk.KAISYU_CD2)
                .KAISYU_NM(2) = Trim(m_Seqsk.KAISYU_NM2)

                .SIME_YMD(3) = CStr(m_Seqsk.SIME_YMD3).PadLeft(2, "0"c)
                .KAISYU_CD(3) = Trim(m_Seqsk.KAISYU_CD3)
                .KAISYU_NM(3) = Trim(m_Seqsk.KAISYU_NM3)

                .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)

                .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
            End With

            GetTokskStruct = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' GetTokskStruct.
            RtnMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally
            ' Runs on every path, so a message left by a lookup or by an exception is shown
            ' whatever the return code.
            If RtnMsg <> "" Then MessageBox.Show(RtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function


End Class
