' Declares the form's mode values and two sets of column positions, one for the master grid and
' one for the list grid, so code can address cells by name. The two sets share most member names
' but not their numbers.
Partial Public Class CollectionMethodForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' このフォームの状態を示す列挙体
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1                                '起動時
        Add = 2
        Edit = 3
    End Enum

    ''' <summary>
    ''' masterスプレッドカラム
    ''' </summary>
    Public Enum enmCol
        ''' <summary>
        ''' Members after DelBtn number on from zero, so MinKin is 1 and Cnter is 20.
        ''' </summary>
        DelBtn = 0
        MinKin                      'A
        MaxKin                      'B
        KaisyuMon1                  'C
        KaisyuMon1Str               'C
        KaisyuDay1                  'C
        KaisyuSyuFl1                'C
        KaisyuSyuFl1Nm              'C
        HaibunHouFl                 'D
        HaibunHouFlNm               'D
        KijunKin                    'E
        HaibunRitu                  'F
        KaisyuMon2                  'G
        KaisyuMon2Str               'G
        KaisyuDay2                  'G
        KaisyuSyuFl2                'G
        KaisyuSyuFl2Nm              'G
        TrkYmd                      'H
        MntYmd                      'I
        Inpman                      'J
        Cnter                       'K
    End Enum
    ''' <summary>
    ''' 一覧スプレッドカラム
    ''' </summary>
    Public Enum enmColItiran
        ''' <summary>
        ''' Numbering starts at zero with Cd, Nm and LineNo ahead, so each shared name sits two past
        ''' its master value, e.g. MinKin is 3 here against 1.
        ''' </summary>
        Cd
        Nm
        LineNo
        MinKin
        MaxKin
        KaisyuMon1
        KaisyuMon1Str
        KaisyuDay1
        KaisyuSyuFl1
        KaisyuSyuFl1Nm
        HaibunHouFl
        HaibunHouFlNm
        KijunKin
        HaibunRitu
        KaisyuMon2
        KaisyuMon2Str
        KaisyuDay2
        KaisyuSyuFl2
        KaisyuSyuFl2Nm
        TrkYmd
        MntYmd
        InpmanRm
        Cnter
    End Enum

End Class
