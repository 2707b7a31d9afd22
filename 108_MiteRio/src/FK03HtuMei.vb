''' <summary>
''' Shows a cached modal lookup form and hands back the row chosen in it. ShowSansyo builds the form
''' only on the first call, passing it the initial conditions, and then reuses that one instance. It
''' reads the outcome from the shared m_SansyoInfo, which is reset before each display. The form
''' stays alive between calls and is torn down only by EndSansyo or after a failure; both dispose it
''' and clear m_SansyoForm so that the next call builds a new one.
''' </summary>
Public Module FK03HtuMei
    Private Const C_MODULE_NAME As String = "FK03HtuMei"

    Public m_SansyoForm As FRM_FK03_HTU_MEI
    Public m_SansyoInfo As gtypFK03HtuMeiInfo

    Public Enum genmFK03HtuMei_HtuStateBit
        Mit = 2
        Htu = 4
        Sit = 8
        ''' <summary>
        ''' Any is the three state bits together: 2 + 4 + 8 = 14, while Lock sits apart at 128.
        ''' </summary>
        Any = 14
        Lock = 128
    End Enum
    Public Enum genmFK03HtuMei_NyuukaFlBit
        Mi = 1
        All = 2
        ''' <summary>
        ''' Unlike the state enum, Any here is a bit of its own and not Mi Or All, which would be 3.
        ''' </summary>
        Any = 4
        Lock = 128
    End Enum
    Public Structure gtypFK03HtuMei
        Public KAISYA_CD As String
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public HMEI_SEQ As Integer
        Public LINE_NO As Integer

        Public Sub Initialize()
            KAISYA_CD = ""
            HDATA_NO = 0
            HTU_NO = ""
            HMEI_SEQ = 0
            LINE_NO = 0
        End Sub
    End Structure
    Public Structure gtypFK03HtuMeiInitialCond
        Public Default_SirskCd As String
        Public IsLock_SirskCd As Boolean
        Public Default_NyuukaFl As genmFK03HtuMei_NyuukaFlBit
        Public CanUseDenpyoHyouji As Boolean
        Public Lock_TukaCd As String
        Public Sub Initialize()
            Default_SirskCd = ""
            IsLock_SirskCd = False
            ' Without an explicit value, the arrival filter starts at Any.
            Default_NyuukaFl = genmFK03HtuMei_NyuukaFlBit.Any
            CanUseDenpyoHyouji = False
            Lock_TukaCd = ""
        End Sub
    End Structure
    Public Structure gtypFK03HtuMeiInfo
        Public SelData As gtypFK03HtuMei
        Public IsSelected As Boolean
        Public LetFormClose As Boolean

        Public Sub Initialize()
            SelData.Initialize()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 with PO_SelData filled when a row was selected, 100 when the dialog ended without
    ''' a selection, and -255 when the form aborted during construction or an exception occurred.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, _
                                ByVal PI_Default_SirskCd As String, _
                                ByVal PI_IsLock_SirskCd As Boolean, _
                                ByVal PI_Default_NyuukaFl As genmFK03HtuMei_NyuukaFlBit, _
                                ByVal PI_Lock_TukaCd As String, _
                                ByRef PO_SelData As gtypFK03HtuMei, _
                                Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False) As Integer

        Dim WK_TOP As String = ""        'エラー位置表示用
        Dim WK_RtnCode As Integer = -255

        Try
            WK_TOP = ""
            PO_SelData.Initialize()
            m_SansyoInfo.Initialize()
            ' The initial conditions reach the form only here, so while the form is cached, later
            ' calls ignore the supplier, filter, currency and flag arguments.
            If m_SansyoForm Is Nothing Then
                Dim WK_InitialCond As gtypFK03HtuMeiInitialCond
                WK_InitialCond = New gtypFK03HtuMeiInitialCond
                WK_InitialCond.Initialize()
                WK_InitialCond.Default_SirskCd = Trim(PI_Default_SirskCd)
                WK_InitialCond.IsLock_SirskCd = PI_IsLock_SirskCd
                WK_InitialCond.Default_NyuukaFl = PI_Default_NyuukaFl
                WK_InitialCond.Lock_TukaCd = PI_Lock_TukaCd
                WK_InitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                '初期化
                m_SansyoForm = New FRM_FK03_HTU_MEI(WK_InitialCond)
                ' Leaving the Try with GoTo still runs Finally, where the -255 code disposes the
                ' aborted form before the method returns.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    GoTo ExitRtn
                End If
            End If

            '画面表示
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            ' Only forms that were enabled before the dialog are re-enabled, so forms that were
            ' already disabled stay disabled.
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)

            If m_SansyoInfo.IsSelected Then
                PO_SelData = m_SansyoInfo.SelData
                WK_RtnCode = 0
            Else
                WK_RtnCode = 100
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method itself, so the message names ShowSansyo and its module rather
            ' than the callee that failed.
            Dim sf As StackFrame = st.GetFrame(0)
            WK_TOP = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Any negative code drops the cached form, and errors while disposing it are
            ' swallowed.
            If WK_RtnCode < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            If WK_TOP <> "" Then
                MessageBox.Show(WK_TOP, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitRtn:
        Return WK_RtnCode
    End Function

    Public Sub EndSansyo()
        Try
            If m_SansyoForm Is Nothing = False Then
                ' The flag is set before Close so that it is already true while the form processes
                ' its closing.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try

    End Sub

End Module
