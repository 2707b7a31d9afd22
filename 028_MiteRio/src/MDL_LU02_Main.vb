Module MDL_LU02_Main
    Public gitem__m_JOKEN_FMT_TXT As frmTxtSetting
    Public gitem__m_SYUKEI_GOKEI As String

    ''' <summary>
    ''' 帳票作成用情報
    ''' </summary>
    ''' <remarks></remarks>
    Public m_Joken As Joken 'ユーザ指定による選択条件

    ''' <summary>
    ''' Progress form whose cancel button SetOtherValue polls after every row.
    ''' </summary>
    Public m_frmSyori As New FRM_COM09_001(System.Windows.Forms.ProgressBarStyle.Blocks, True)

End Module
