Option Strict Off
Option Explicit On 

Partial Module DepositJournalLoader

    'Stepの構造体
    'PbrVal : 現在のprogressバーの値
    'PbrMax : progressバーの最大値
    Private Structure typStepInfo
        ''' <summary>
        ''' One progress step; PbrVal counts seconds toward PbrMax.
        ''' </summary>
        Dim StepNo As Integer            'ステップNo
        Dim PbrVal As Integer            'Pbrの現在地 秒単位
        Dim PbrMax As Integer            'Pbr最大値
    End Structure

End Module
