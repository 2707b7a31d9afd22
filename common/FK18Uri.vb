''' <summary>
''' 売上単価の簡易参照（FRM_FK18_URI を開き、選んだ単価を返す）。
''' どの部にも定義が無く、呼び出し元（104 FRM_D01_001、105 FRM_D06_001、106 FRM_D11_001）と
''' FRM_FK18_URI（105）が使う形に、仕入側の FK18Sir（108）と同じ作りで書いたもの。
''' </summary>
Public Module FK18Uri
    Private Const C_MODULE_NAME As String = "FK18Uri"

    ''' <summary>参照画面に渡す情報（開く前に入れ、閉じた後に結果を読む）</summary>
    Public m_SansyoInfo As gtypFK18UriInfo

    Public Structure gtypFK18UriInfo
        Public TOKSK_CD As String           '(入力)得意先CD
        Public HIN_CD As String             '(入力)商品CD
        Public TUKA_CD As String            '(入力)通貨CD
        Public IsSelected As Boolean        '(出力)選択された場合 True
        Public SelTanka As Decimal          '(出力)選択された時の単価
        Public SelTankaFl As String         '(出力)選択された時の単価区分
        Public Sub Initialize()
            Me.TOKSK_CD = ""
            Me.HIN_CD = ""
            Me.TUKA_CD = ""
            Me.IsSelected = False
            Me.SelTanka = 0
            ' Initialize leaves SelTankaFl at "P", but the caller's PO_SelTankaFl only receives it
            ' when IsSelected is True.
            Me.SelTankaFl = "P"
        End Sub
    End Structure

    ''' <summary>
    ''' 選ばれたら 0（PO_SelTanka、PO_SelTankaFl に値）、選ばずに閉じたら 100、中止・エラーは -255。
    ''' PO_SelTankaFl は選ばれた時だけ書き換える。
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                               ByVal PI_TokskCd As String,
                               ByVal PI_HinCd As String,
                               ByVal PI_TukaCd As String,
                               ByRef PO_SelTanka As Decimal,
                               ByRef PO_SelTankaFl As String) As Integer
        ' Starts at -255, so leaving the Try early (Abort below) or through an exception returns
        ' it unchanged.
        Dim rtn As Integer = -255
        Dim errMsg As String = ""
        Dim frm As FRM_FK18_URI = Nothing
        Try
            ' Reset first, so on a 100 or -255 result the caller always sees 0 here.
            PO_SelTanka = 0
            With m_SansyoInfo
                ' m_SansyoInfo is module-level and shared between calls, so this clears any
                ' earlier IsSelected and SelTanka before new inputs go in.
                .Initialize()
                .TOKSK_CD = PI_TokskCd
                .HIN_CD = PI_HinCd
                .TUKA_CD = PI_TukaCd
            End With
            frm = New FRM_FK18_URI
            ' If the new form already has DialogResult Abort, it is never shown and -255 is
            ' returned without a message.
            If frm.DialogResult = DialogResult.Abort Then Exit Try
            frm.ShowDialog(PI_OwnerForm)

            ' The result is read from the shared field after the dialog closes, not from the form.
            If m_SansyoInfo.IsSelected Then
                PO_SelTanka = m_SansyoInfo.SelTanka
                PO_SelTankaFl = m_SansyoInfo.SelTankaFl
                rtn = 0
            Else
                rtn = 100
            End If
        Catch ex As Exception
            ' Frame 0 is ShowSansyo itself, so the message names this module and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' A form shown with ShowDialog is not disposed by closing, so it is disposed here on
            ' every path.
            If frm IsNot Nothing Then frm.Dispose()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
End Module
