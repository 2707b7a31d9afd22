' Holds module-level state: SQL text strings, two StringBuilders for condition SQL, a record
' object, a helper object, a result array and paired from/to period arrays.
Partial Module CollectionScheduleReport

    'Wnd_Syuturyokujyouken_SIMEYMD用のSQL
    Public TK_Sql As String
    Public SIME_YMD_Sql As String
    Public NYUSIME_Sql As String
    Public NYUSIMEGO_Sql As String

    Private _collectionRecord As CLS_M23_Kaisyu
    Private m_Result() As typResult
    ''' <summary>
    ''' Created once with the module, so text appended to these builders stays in place between
    ''' calls until it is cleared.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder()
    Public m_JokenSqlJI As New System.Text.StringBuilder()

    Private _commonHelper As Com01

    ''' <summary>
    ''' Declared with upper bound 3, so each of these arrays holds four elements, indexes 0 through
    ''' 3.
    ''' </summary>
    Public m_KikanFrArr(3) As String
    Public m_KikanToArr(3) As String

End Module
