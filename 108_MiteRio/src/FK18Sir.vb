''' <summary>
''' Opens the FRM_FK18_SIR dialog to pick a unit price for a supplier, product and currency, and
''' returns the pick to the caller. ShowSansyo resets the module-level m_SansyoInfo and fills its
''' input codes before it creates the form. After the dialog closes, it reads IsSelected, SelTanka
''' and SelGTankaFl back from that same field. One instance of the field serves every call, so each
''' call overwrites what the previous call left there.
''' </summary>
Public Module FK18Sir
    Private Const C_MODULE_NAME As String = "FK18Sir"

    Public m_SansyoInfo As gtypFK18SirInfo   '簡易参照に渡す情報

    Public Structure gtypFK18SirInfo
        Public SIRSK_CD As String           '(入力)仕入先CD
        Public HIN_CD As String             '(入力)商品CD
        Public TUKA_CD As String            '(入力)通貨CD 2004/05/28
        Public IsSelected As Boolean        '(出力)選択された場合 True
        Public SelTanka As Decimal          '(出力)選択された時の単価
        Public SelGTankaFl As String        'g_単価区分 selected時のg_単価区分
        ''' <summary>
        ''' Resets to empty codes, not selected, price 0 and price flag "P", so a dialog closed
        ''' without a selection leaves these defaults.
        ''' </summary>
        Public Sub Initialize()
            Me.SIRSK_CD = ""
            Me.HIN_CD = ""
            Me.TUKA_CD = ""
            Me.IsSelected = False
            Me.SelTanka = 0
            Me.SelGTankaFl = "P"
        End Sub

    End Structure

    ''' <summary>
    ''' Returns 0 with both outputs set when a price was selected, 100 when the dialog closed
    ''' without one, and -255 on abort or exception. PO_SelGTankaFl is assigned only on a selection.
    ''' </summary>
    Public Function ShowSansyo( _
        ByRef PI_OwnerForm As Form, _
        ByVal PI_SirskCd As String, _
        ByVal PI_HinCd As String, _
        ByVal PI_TukaCd As String, _
        ByRef PO_SelTanka As Decimal, ByRef PO_SelGTankaFl As String) As Integer

        Const P_FUNCTION_NAME As String = "FK18.ShowSansyo"
        Dim rtn As Integer
        Dim ErrMsg As String
        Dim CR_FK18_SIR As FRM_FK18_SIR = Nothing   '2004/06/30

        '［処理概要］
        ' 単価マスタ照会
        rtn = -255
        ErrMsg = ""
        Try

            '初期化
            PO_SelTanka = 0

            With m_SansyoInfo
                .Initialize()
                .SIRSK_CD = PI_SirskCd
                .HIN_CD = PI_HinCd
                .TUKA_CD = PI_TukaCd
            End With
            CR_FK18_SIR = New FRM_FK18_SIR
            ' A form that is already at Abort right after construction is never shown; rtn stays
            ' -255 and Finally disposes it.
            If CR_FK18_SIR.DialogResult = DialogResult.Abort Then Exit Try

            CR_FK18_SIR.ShowDialog(PI_OwnerForm)
            CR_FK18_SIR.Dispose()  '2004/06/30
            ' Clearing the reference here keeps Finally from disposing the form a second time.
            CR_FK18_SIR = Nothing  '2004/06/30

            If m_SansyoInfo.IsSelected Then
                PO_SelTanka = m_SansyoInfo.SelTanka
                PO_SelGTankaFl = m_SansyoInfo.SelGTankaFl
                rtn = 0
            Else
                '選択されていない場合
                rtn = 100
            End If

            Exit Try
        Catch ex As Exception
            '呼び出し元でMESSAGEBOX表示
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The stack trace is built inside this method, so frame 0 names ShowSansyo and its
            ' module.
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If CR_FK18_SIR IsNot Nothing Then
                Try
                    CR_FK18_SIR.Dispose()  '2004/06/30
                    CR_FK18_SIR = Nothing  '2004/06/30
                Catch ex As Exception
                    'エラーは無視
                End Try
            End If
            If ErrMsg <> "" Then
                ' Errors are shown to the user here, so the caller only sees -255.
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

End Module
