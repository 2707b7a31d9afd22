' Loads a named condition set into the production detail form and applies it to the controls.
' JokenSelectChanged puts only the given name in cboJoken and selects it. It loads that name
' through ProductionDetailReport as a default or a user condition, and if a user load returns
' below zero it retries with the first default name. SetCtrlFromJoken then fills the controls, and
' any error text ends in one warning box.
Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

#Region "列挙型"
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum
#End Region

#Region "定数"
    Public Enum SheetKind As Integer
        Table
        Sum
    End Enum

    ''' <summary>
    ''' The members run from 0 to 8 as column positions, so ListEnd (9) equals the column count.
    ''' </summary>
    Public Enum TotalColumn As Integer
        KeyKeiFl = 0    'KEY次キー
        Key1Cd          'KEY1コード
        Key1Rm          'KEY1名称
        Key2Cd          'KEY2コード
        Key2Rm          'KEY2名称
        Key3Cd          'KEY3コード
        Key3Rm          'KEY3名称
        Quantity        '数量
        Amount          '金額
        ListEnd
    End Enum
#End Region

#Region "構造体"
    Public Structure KeiStruct
        Dim Weight As Decimal
        Dim Quantity As Decimal
        Dim Amount As Decimal

        Public Sub Initialize()
            Weight = 0
            Quantity = 0
            Amount = 0
        End Sub
    End Structure
#End Region

#Region "変数"
#End Region
#Region "プロパティ"
#End Region
#Region "デリゲート"
#End Region
#Region "イベント"
#End Region
#Region "パブリックメソッド"
#End Region
#Region "プライベートメソッド"
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim wkErr As String = ""
        Try
            '-----------------------------------------------
            '条件ファイルリストにデータをセットする。
            '-----------------------------------------------
            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            ' The list was just cleared, so index 0 is the only entry, the one just added.
            cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(cboJoken.SelectedItem.Text, MDL_LZ62_Main.m_defaultJoken) Then
                If ProductionDetailReport.SetDefaultJoken(cboJoken.SelectedItem.Text, wkErr) < 0 Then Exit Sub
            Else
                If ProductionDetailReport.SetUserJoken(cboJoken.SelectedItem.Text, wkErr) < 0 Then
                    Call JokenSelectChanged(MDL_LZ62_Main.m_defaultJoken(0))
                    Exit Sub
                End If
            End If
            '-----------------------------------------------
            'コントロールに条件セット
            '-----------------------------------------------
            Call SetCtrlFromJoken()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            wkErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Finally also runs after Exit Sub, so error text set by a failed condition load is
            ' shown too.
            If wkErr <> "" Then
                MessageBox.Show(wkErr, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
