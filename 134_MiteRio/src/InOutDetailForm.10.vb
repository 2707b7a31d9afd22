' Partial form class that swaps the built-in drop-down of the condition combo box for a modal
' picker dialog. On OK, the grid is reset and the picked name is loaded through
' JokenSelectChanged, which calls SetCtrlFromJoken only after the load succeeds. Each handler
' collects any error text and shows it once in its Finally block.
Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

#Region "プライベート定数"
    'モード定数
    Private Enum MyMode
        InitErr
        Init
        Display
    End Enum
#End Region

#Region "構造体"
    ''' <summary>
    ''' Accumulator for incoming and outgoing amounts and quantities, plus a total.
    ''' </summary>
    Public Structure KeiStruct
        Public AmountIn As Decimal
        Public AmountOut As Decimal
        Public QuantityIn As Decimal
        Public QuantityOut As Decimal
        Public Total As Decimal

        ''' <summary>
        ''' Nothing assigned to a Decimal gives its default, so each field becomes 0.
        ''' </summary>
        Public Sub Initialize()
            AmountIn = Nothing
            AmountOut = Nothing
            QuantityIn = Nothing
            QuantityOut = Nothing
            Total = Nothing
        End Sub
    End Structure
#End Region

    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim WW_ERRMES As String = ""
        Dim prmFRM_JOKEN As FRM_FK12_002 = Nothing
        Try
            ' Cancelling the open keeps the built-in list hidden, so only the dialog is shown.
            e.Cancel = True

            prmFRM_JOKEN = New FRM_FK12_002(cboJoken.Text, MDL_LZ01_Main.m_defaultJoken)

            If prmFRM_JOKEN.ShowDialog(Me) = DialogResult.OK Then
                ' Column widths are saved only while the grid is visible, before its rows are
                ' cleared.
                If spdMain.Visible = True Then SaveColumnWidth()
                spdMain.ActiveSheet.RowCount = 0
                SubChangeMode(MyMode.Init)

                Call JokenSelectChanged(prmFRM_JOKEN.m_SelectedNm)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERRMES = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' The dialog is disposed whether or not an exception occurred.
            If Not prmFRM_JOKEN Is Nothing Then
                prmFRM_JOKEN.Dispose()
                prmFRM_JOKEN = Nothing
            End If
            If WW_ERRMES <> "" Then
                MessageBox.Show(WW_ERRMES, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The combo is rebuilt to hold only the given name, and that entry is selected at index 0.
    ''' </summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim WW_ERRMES As String = ""
        Try
            Me.cboJoken.Items.Clear()
            Me.cboJoken.AddList(PI_JokenNm, "")

            Me.cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(Me.cboJoken.SelectedItem.Text, MDL_LZ01_Main.m_defaultJoken) = True Then
                If MovementReportModule.SetDefaultJoken(Me.cboJoken.SelectedItem.Text, WW_ERRMES) < 0 Then Exit Sub
            Else
                If MovementReportModule.SetUserJoken(Me.cboJoken.SelectedItem.Text, WW_ERRMES) < 0 Then
                    ' A failed user condition falls back to the first default name, and the error
                    ' text left in this call is still shown by its Finally.
                    Call JokenSelectChanged(MDL_LZ01_Main.m_defaultJoken(0))
                    Exit Sub
                End If
            End If

            SetCtrlFromJoken()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERRMES = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If WW_ERRMES <> "" Then
                MessageBox.Show(WW_ERRMES, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Public Enum TotalColumn
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        QuantityIn
        AmountIn
        QuantityOut
        AmountOut
        ''' <summary>
        ''' ListEnd has value 11, one past the last column.
        ''' </summary>
        ListEnd
    End Enum

    Public Enum SheetKind
        Detail
        Sum
    End Enum
End Class
