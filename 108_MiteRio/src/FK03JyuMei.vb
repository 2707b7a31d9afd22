' Shows one lookup dialog of type FRM_FK03_JYU_MEI that is kept between calls, and hands the
' caller the row chosen in it. ShowSansyo builds the form on the first call only, shows it modally
' and then reads m_SansyoInfo to decide the result. m_SansyoInfo is shared module state:
' ShowSansyo resets it before each showing and reads it afterwards. EndSansyo sets LetFormClose,
' then closes and disposes the kept form, so the next ShowSansyo builds a new one.
Option Explicit On
Option Strict On

Public Module FK03JyuMei
    Private Const C_MODULE_NAME As String = "FK03JyuMei"

    ''' <summary>
    ''' Kept alive across calls and reused; it is set to Nothing only by EndSansyo or by a failed
    ''' ShowSansyo.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_JYU_MEI
    Public m_SansyoInfo As gtypFK03JyuMeiInfo

    Public Structure gtypFK03JyuMei
        Dim KAISYA_CD As String
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim JMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Sub Initialize()
            Me.KAISYA_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.LINE_NO = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Start-up settings handed to the form's constructor; they take effect only when a new form is
    ''' built.
    ''' </summary>
    Public Structure gtypFK03JyuMeiInitialCond
        Dim Default_TokskCd As String
        Dim IsLock_TokskCd As Boolean
        Dim Default_SyukkaFl As genmFK03JyuMei_SyukkaFlBit
        Dim Default_KanseiOnly As genmFK03JyuMei_KanseiOnlyBit
        Dim CanUseDenpyoHyouji As Boolean
        Dim Default_HinCd As String
        Dim IsLock_HinCd As Boolean
        Dim MarkPrdSumi As Boolean
        Dim Default_JyuNo As String
        Dim Default_JDataNo As Integer
        Dim Lock_TukaCd As String
        Public Sub Initialize()
            Me.Default_TokskCd = ""
            Me.IsLock_TokskCd = False
            Me.Default_SyukkaFl = genmFK03JyuMei_SyukkaFlBit.Any
            Me.Default_KanseiOnly = genmFK03JyuMei_KanseiOnlyBit.CheckOff
            Me.CanUseDenpyoHyouji = False
            Me.Default_HinCd = ""
            Me.IsLock_HinCd = False
            Me.MarkPrdSumi = False
            Me.Default_JyuNo = ""
            Me.Default_JDataNo = 0
            Me.Lock_TukaCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Exchange area between this module and the open dialog: SelData is copied to the caller only
    ''' when IsSelected is True.
    ''' </summary>
    Public Structure gtypFK03JyuMeiInfo
        Dim SelData As gtypFK03JyuMei
        Dim IsSelected As Boolean
        Dim LetFormClose As Boolean
        Sub Initialize()
            Me.SelData.Initialize()
            Me.IsSelected = False
            Me.LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 with PO_SelData filled when a row was selected, 100 when the dialog returned
    ''' without a selection, and -255 when the form aborted on creation or an exception occurred.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Windows.Forms.Form,
                               ByVal PI_Default_TokskCd As String,
                               ByVal PI_IsLock_TokskCd As Boolean,
                               ByVal PI_Default_SyukkaFl As genmFK03JyuMei_SyukkaFlBit,
                               ByVal PI_Default_KanseiOnly As genmFK03JyuMei_KanseiOnlyBit,
                               ByVal PI_Lock_TukaCd As String,
                               ByRef PO_SelData As gtypFK03JyuMei,
                               Optional PI_CanUseDenpyoHyouji As Boolean = False,
                               Optional PI_Default_HinCd As String = "",
                               Optional PI_IsLock_HinCd As Boolean = False,
                               Optional PI_MarkPrdSumi As Boolean = False,
                               Optional PI_Default_JyuNo As String = "",
                               Optional PI_Default_JDataNo As Integer = 0) As Integer
        Dim WK_ErrMsg As String = ""
        ' Stays -255 unless the dialog actually ran, which is how the Finally block tells that a
        ' failure happened.
        Dim WK_Return As Integer = -255

        Try
            WK_ErrMsg = ""

            ' Cleared first so the caller gets empty values on the 100 and -255 results too.
            PO_SelData.Initialize()
            m_SansyoInfo.Initialize()

            ' Every filter argument is used only here, so while a form is kept, later calls reuse
            ' its existing state and ignore the new defaults.
            If m_SansyoForm Is Nothing Then
                Dim WK_DefaultCond As gtypFK03JyuMeiInitialCond
                WK_DefaultCond.Initialize()
                WK_DefaultCond.Default_TokskCd = Trim(PI_Default_TokskCd)
                WK_DefaultCond.IsLock_TokskCd = PI_IsLock_TokskCd
                WK_DefaultCond.Default_SyukkaFl = PI_Default_SyukkaFl
                WK_DefaultCond.Default_KanseiOnly = PI_Default_KanseiOnly
                WK_DefaultCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                WK_DefaultCond.Default_HinCd = Trim(PI_Default_HinCd)
                WK_DefaultCond.IsLock_HinCd = PI_IsLock_HinCd
                WK_DefaultCond.MarkPrdSumi = PI_MarkPrdSumi
                WK_DefaultCond.Default_JyuNo = PI_Default_JyuNo
                WK_DefaultCond.Default_JDataNo = PI_Default_JDataNo
                WK_DefaultCond.Lock_TukaCd = PI_Lock_TukaCd

                m_SansyoForm = New FRM_FK03_JYU_MEI(WK_DefaultCond)
                ' A form that sets Abort in its constructor leaves WK_Return at -255, so it is
                ' disposed below.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If
            ' The form hides instead of closing: Mono gives the forms ShowDialog disabled their input back only on a close
            Dim wkEnabledForms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(wkForm) wkForm.Enabled).ToList()
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            wkEnabledForms.ForEach(Sub(wkForm) wkForm.Enabled = True)

            If m_SansyoInfo.IsSelected Then
                PO_SelData = m_SansyoInfo.SelData
                WK_Return = 0
            Else
                WK_Return = 100
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the module and ShowSansyo.
            Dim WK_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        WK_Frame.GetMethod().ReflectedType.ToString() & vbCrLf &
                        WK_Frame.GetMethod().Name

        Finally
            ' Any negative result discards the form so the next call rebuilds it; the inner Try
            ' also swallows the failure when the form was never created.
            If WK_Return < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If

            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return WK_Return
    End Function

    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                ' Set before Close so the flag is already True while the form is closing.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm.Dispose()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Each value is a separate bit, so combining values with Or keeps them apart; for example Any
    ''' Or Lock gives 132.
    ''' </summary>
    Public Enum genmFK03JyuMei_SyukkaFlBit
        Mi = 1
        All = 2
        Any = 4
        Lock = 128
    End Enum

    ''' <summary>
    ''' CheckOff is 0 rather than a bit, so CheckOff Or Lock equals Lock, which is 128.
    ''' </summary>
    Public Enum genmFK03JyuMei_KanseiOnlyBit
        CheckOff = 0
        CheckOn = 1
        Lock = 128
    End Enum
End Module
