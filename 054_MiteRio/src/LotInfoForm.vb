''' <summary>
''' Displays the details of one lot in labels. The constructor fills ListLotInfo through
''' SeeKLotRenban before the form loads, and the Load handler copies the first entry's fields into
''' the labels, or closes the form when the list is empty. Escape and the close button both close
''' it.
''' </summary>
Public Class LotInfoForm

    ''' <summary>
    ''' Errors are caught here rather than thrown, so the caller still gets a form; Load then closes
    ''' it if nothing was added.
    ''' </summary>
    Public Sub New(PI_LotNo As String, ByVal PI_LotRenban As Integer)
        Dim WE_Msg As String = ""
        Try
            InitializeComponent()

            Me.ListLotInfo.Clear()

            SeeKLotRenban(PI_LotNo, ListLotInfo, WE_Msg, PI_LotRenban)

        Catch ex As Exception

            ' Frame 0 is this constructor, so the message ends with the class name and the
            ' constructor's method name.
            Dim WE_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WE_Msg = ex.Message + vbCrLf + vbCrLf +
                    WE_Frame.GetMethod().ReflectedType.ToString() + vbCrLf +
                    WE_Frame.GetMethod().Name

        Finally
            If Not WE_Msg = "" Then
                MessageBox.Show(WE_Msg, "トレーサビリティ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub
#Region "メンバー変数"
    ''' <summary>
    ''' Filled once in the constructor and read only in Load.
    ''' </summary>
    Private ListLotInfo As New List(Of LotInfo)

#End Region
#Region "キーイベント"
    Private Sub FRM_LZ15_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub


#End Region

#Region "ロード処理"
    Private Sub FRM_LZ15_002_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim WE_LotInfo As LotInfo
        ' Only the first entry is shown; the form closes when the lookup added none.
        If Me.ListLotInfo.Count = 0 Then
            Me.Close()
            Exit Sub
        End If
        WE_LotInfo = Me.ListLotInfo(0)

        Me.SlipBannerName.Text = WE_LotInfo.DEN_BNR_NM '伝票
        Me.lblDenkuNm.Text = WE_LotInfo.DENKU_RM '伝区
        Me.lblSoukoRm.Text = WE_LotInfo.SOUKO_RM '倉庫
        Me.lblSirskRm.Text = WE_LotInfo.SIRSK_RM '仕入先
        Me.lblSellByYmd.Text = WE_LotInfo.SELL_BY_YMD '賞味期限
        Me.lblGTankaFl.Text = WE_LotInfo.G_TANKA_FL '原単価区分
        Me.Quantity.Text = WE_LotInfo.SUR '数量
        Me.Weight.Text = WE_LotInfo.JUR '重量
        Me.lblTanka.Text = WE_LotInfo.TANKA '単価
        Me.Amount.Text = WE_LotInfo.KIN '金額

        WE_LotInfo = Nothing

    End Sub
#End Region
#Region "閉じるボタンクリック"
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub
#End Region

End Class
