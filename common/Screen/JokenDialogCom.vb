''' <summary>
''' 明細表の詳細設定（受注明細表 LookupConditionForm、見積明細表 FRM_LU03_002、売上明細表 FRM_LU01_002）が
''' 条件と画面の間で値を受け渡すときの共通の部分。各画面は Imports MiteRio.JokenDialogCom で呼ぶ。
''' </summary>
Public NotInheritable Class JokenDialogCom

    Private Sub New()
    End Sub

    ''' <summary>コードを入れて名称を引く</summary>
    Public Shared Sub SetCd(ByVal PI_Box As Ctl_GcCdBox, ByVal PI_Cd As String)
        PI_Box.Text = PI_Cd
        PI_Box.CdCheck()
    End Sub

    ''' <summary>条件の数値（文字列、空は未入力）を数値欄へ</summary>
    Public Shared Sub SetNum(ByVal PI_Box As Ctl_GcColorNum, ByVal PI_Val As String)
        If Trim(PI_Val) = "" Then
            PI_Box.Value = Nothing
        Else
            PI_Box.Value = CDec(PI_Val)
        End If
    End Sub

    ''' <summary>数値の条件は SQL にそのまま入るため、区切りのない数字で返す（空は ""）</summary>
    Public Shared Function NumText(ByVal PI_Box As Ctl_GcColorNum) As String
        If Not PI_Box.Value.HasValue Then Return ""
        Return PI_Box.Value.Value.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>選んだ項目の Tag（選んでいなければ ""）</summary>
    Public Shared Function ComboTag(ByVal PI_Cbo As Ctl_GcColorCombo) As String
        If PI_Cbo.SelectedItem Is Nothing OrElse PI_Cbo.SelectedItem.Tag Is Nothing Then Return ""
        Return PI_Cbo.SelectedItem.Tag.ToString
    End Function

End Class
