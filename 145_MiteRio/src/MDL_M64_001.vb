' Callers fill m_usrOneData, add it to m_updZanList and then call FncKousinZan. FncKousinZan
' writes each row through m_clsSirsk.FncUpdateZan inside one transaction on FK01.gcnnMain.
' FncKousinZan never clears the list, so emptying it is left to the caller. The blnTrans flag
' decides in Finally whether anything is rolled back.
Option Strict Off
Option Explicit On

''' <summary>
''' 支払先残高登録：画面・インポートで集めた残高行を M64_SIHSK_ZAN へ書く。
''' （FRM_M64_001 / FRM_M64_003 が呼ぶがどこにも定義がなかったため、呼び出し側から作成）
''' </summary>
Module MDL_M64_001

    ''' <summary>書き込む残高行（追加した順に書く）</summary>
    Public m_updZanList As New List(Of CLS_M42_Sirsk.gtypSihskZan)

    ''' <summary>1行分の作業領域（呼び出し側が詰めて m_updZanList に加える）</summary>
    Public m_usrOneData As CLS_M42_Sirsk.gtypSihskZan

    ''' <summary>
    ''' m_updZanList の全行を 1 トランザクションで更新する。書く項目は m_clsSirsk.m_zanTrkSiji に従う。
    ''' m_frmSyori があれば進み具合を出し、中止が押されたら取り消す。
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 負数:エラー（すべて取り消し）</returns>
    Public Function FncKousinZan(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for every exit except an empty list and a full commit, so a failed
        ' row, a cancel and an exception all return it.
        Dim intRtn As Integer = -255
        Dim blnTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' A missing or empty list returns 0 without opening a transaction.
            If m_updZanList Is Nothing OrElse m_updZanList.Count = 0 Then
                intRtn = 0
                Exit Try
            End If

            If FK01.gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so Finally never rolls back a transaction this
            ' call did not start.
            blnTrans = True

            If m_frmSyori IsNot Nothing Then m_frmSyori.SetBarValue(m_updZanList.Count, 0, 0)

            For intIdx As Integer = 0 To m_updZanList.Count - 1
                ' 最初に失敗した行で止める（メッセージは PO_ErrMsg）
                If m_clsSirsk.FncUpdateZan(m_updZanList(intIdx), PO_ErrMsg) <> 0 Then Exit Try

                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress form handle a cancel click before CancelClicked
                    ' is read. With 3 rows and a cancel after row 2, rows 1 and 2 are rolled back
                    ' and row 3 is never written.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If
            Next

            FK01.gcnnMain.Commit()
            ' Cleared right after Commit so the Finally block does not roll back committed work.
            blnTrans = False
            intRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If blnTrans Then FK01.gcnnMain.RollBack()
        End Try

        Return intRtn

    End Function

End Module
