' Declares nested types for the form: a structure pairing a code string with a row index, a
' private mode enum, and three public enums whose members number spreadsheet columns from zero
' upward.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで生成されたコード "

#End Region

    Public Structure hjoCheck
        Public hjoCd As String
        Public rowIdx As Integer
        ''' <summary>
        ''' Initialize sets the code to "" and the index to -1, a value below any zero-based row
        ''' index.
        ''' </summary>
        Public Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub
    End Structure

    '   列挙型定数を宣言（メニューごとに画面モードは異なる）
    Private Enum MyMode
        Init = 0                '   初期表示
        ItiranChanged = 1
        InitErr = 2             '   初期表示エラー
    End Enum

    '   列挙型定数を宣言（メニューごとにスプレッドの列は異なる）
    'マスター列挙体
    Public Enum enmColBk
        ''' <summary>
        ''' Only the first value is explicit; each later member is one higher, so Cnter is 14, and
        ''' inserting a member shifts every later column.
        ''' </summary>
        HenkoFlg = 0
        DelBtn
        JigyouCd
        JigyouRm
        Cd
        Nm
        Rm
        YayoiBmn
        BugyoBmn
        BugyoBmn_i
        DaijinBmn
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum

    'マスター列挙体
    Public Enum enmColJg
        ''' <summary>
        ''' The same implicit counting makes KozaNm4 15 and Cnter 19.
        ''' </summary>
        HenkoFlg = 0
        DelBtn
        Cd
        Nm
        Rm
        PrintMoji1
        PrintMoji2
        PrintMoji3
        KozaCd1
        KozaNm1
        KozaCd2
        KozaNm2
        KozaCd3
        KozaNm3
        KozaCd4
        KozaNm4
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum
    'マスター列挙体
    Public Enum enmColTn
        ''' <summary>
        ''' Counting on from zero gives SiyoKbnNm 14 and Cnter 18.
        ''' </summary>
        HenkoFlg = 0
        DelBtn
        BukaCd
        BukaRm
        Cd
        Nm
        Rm
        AlphaNm
        GazoFileNm
        Pass
        Mail
        MailAccount
        MailPass
        SiyoKbn
        SiyoKbnNm
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum

End Class
