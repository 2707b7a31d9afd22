' Queues balance records per billing code, then writes the whole queue to the database in one
' transaction. SubAddZanList builds one record from its arguments and appends it to the shared
' list m_updZanList. FncKousinZan then walks that list in insertion order, passing each record to
' m_clsToksk.FncUpdateZan and advancing the progress form between rows. It commits only after
' every row succeeds and returns 0; otherwise it returns -255 with PO_ErrMsg set, and all rows
' written so far are rolled back.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Module MDL_M63_001

    ''' <summary>
    ''' Shared queue that SubAddZanList fills and FncKousinZan reads by index, so rows are updated
    ''' in the order they were added.
    ''' </summary>
    Public m_updZanList As New List(Of CLS_M32_Toksk.gtypSeqskZan)

    Public Sub SubAddZanList(ByVal PI_SeqskCd As String _
                                    , ByVal PI_UrZanYmd As String _
                                    , ByVal PI_UrZanKin As Decimal _
                                    , ByVal PI_MaZanYmd As String _
                                    , ByVal PI_MaZanKin As Decimal _
                                    , ByVal PI_SeZanYmd As String _
                                    , ByVal PI_SeZanKin As Decimal)
        Dim SeqskZanData As CLS_M32_Toksk.gtypSeqskZan
        SeqskZanData = New CLS_M32_Toksk.gtypSeqskZan
        SeqskZanData.Initialize()
        SeqskZanData.CD = PI_SeqskCd
        SeqskZanData.ST_URZN_YMD = PI_UrZanYmd
        SeqskZanData.ST_URZN_KIN = PI_UrZanKin
        SeqskZanData.ST_MAZN_YMD = PI_MaZanYmd
        SeqskZanData.ST_MAZN_KIN = PI_MaZanKin
        SeqskZanData.ST_SEZN_YMD = PI_SeZanYmd
        SeqskZanData.ST_SEZN_KIN = PI_SeZanKin
        ' No duplicate check is made, so a code added twice is updated twice.
        m_updZanList.Add(SeqskZanData)

    End Sub

    Public Function FncKousinZan(ByVal PI_UpdTarget As CLS_M32_Toksk.enmUpdKeisiki, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer

        ' -255 is the failure result, and each early Exit Function keeps it, so the Finally block
        ' rolls back on every path except a full commit.
        FncKousinZan = -255

        Try

            PO_ErrMsg = ""

            If FK01.gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If

            ' An empty or missing queue still commits, so the transaction just opened is not left
            ' pending, and the call returns 0.
            If m_updZanList Is Nothing Then
                FK01.gcnnMain.Commit()
                FncKousinZan = 0
                Exit Function
            End If

            If m_updZanList.Count = 0 Then
                FK01.gcnnMain.Commit()
                FncKousinZan = 0
                Exit Function
            End If

            ' The progress form, when present, receives the row count before the loop, and each
            ' finished row then calls CountUp(1).
            If Not m_frmSyori Is Nothing Then m_frmSyori.SetBarValue(m_updZanList.Count, 0, 0)

            For intIdx As Integer = 0 To m_updZanList.Count - 1

                ' A nonzero result leaves PO_ErrMsg as FncUpdateZan filled it and exits with -255,
                ' undoing earlier rows.
                intRtn = m_clsToksk.FncUpdateZan(m_updZanList(intIdx), PI_UpdTarget, PO_ErrMsg, "")
                If intRtn <> 0 Then
                    Exit Function
                End If

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the form repaint and take a cancel click between rows; a
                    ' cancel exits with -255, so nothing is kept.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End If

            Next

            FK01.gcnnMain.Commit()
            FncKousinZan = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names its class and method after the
            ' exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' 0 is set only after the commit, so rows written
            ' before a failure or cancel are undone.
            If FncKousinZan <> 0 Then
                FK01.gcnnMain.RollBack()
            End If
        End Try

    End Function


End Module
