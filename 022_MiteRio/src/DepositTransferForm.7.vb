' Declares the transfer form's private enumerations and the routine that resets its background
' launch record. The enumerations cover the screen mode, the kinds and results of background
' launch and update tasks, and the ids of the transfer list fields. Initialize returns each shown
' member of typBgKickInfo to an empty task: blank strings, false flags and an index of -255, so
' that each launch starts from a known state.
Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

#Region "列挙体"
    ''' <summary>
    ''' 画面モード
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Joken
        Kekka
    End Enum

    ''' <summary>
    ''' バックグランドタスク種別
    ''' </summary>
    Private Enum bgKickType As Integer
        Empty = 0
        Mst_NoWait   'マスタ表示（待機なし）
    End Enum

    ''' <summary>
    ''' バックグランドタスク処理結果
    ''' </summary>
    Private Enum bgKickResult As Integer
        Ok
        Err
    End Enum

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    Private Enum bgKousinType As Integer
        Empty = 0
        DataSave
    End Enum

    Private Enum bgKousinResult As Integer
        Ok
        Warikomi
        Err
    End Enum

    Private Enum fldId As Integer
        SEQSK_CD
        SEQSK_RM
        JIGYOU_RM
        SEIQ_KIN
        FURIKAE_KIN
        DENKU_RM
        Count_Dsp
        ''' <summary>
        ''' DENKU_CD shares the value 6 with Count_Dsp, so only SEQSK_CD through DENKU_RM (0 to 5)
        ''' count as displayed fields, and Count_All becomes 7.
        ''' </summary>
        DENKU_CD = Count_Dsp
        Count_All
    End Enum

#End Region

#Region "構造体"

    'KICK用
    Partial Private Structure typBgKickInfo
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiSousaiIdx = -255
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

#End Region

End Class
