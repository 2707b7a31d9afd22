' 帳票エンジンの代替 (stand-in): 呼出し側が使う列挙型。
' 値は呼出し側のコードが示すもの (BorderStyle.Thin = &H1000000, xlColor.Black = &H70000008,
' HorizontalAlignment 21/22/23 = Left/Center/Right) に合わせ、他は区別できる値を当てている。
' 同じ意味で綴りの違う名前 (BLACK / clBlack / e_Black など) は同じ値の別名にしている。

Namespace AdvanceSoftware.VBReport

    ''' <summary>Report.Start の動作モード。代替ではどのモードも同じくドキュメントを作る。</summary>
    Public Enum ReportMode
        Speed = 0
        Normal = 1
        Design = 2
        Create = 3
        Preview = 4
        Immediate = 5
        Print = 6
        Report = 7
        Renso = 8
        ViewFile = 9
        File = 10
        Excel = 11
        e_ReportMode_AllMode = 12
    End Enum

    ''' <summary>罫線の種類。</summary>
    Public Enum BorderStyle
        None = 0
        Thin = &H1000000
        Medium = &H2000000
        Thick = &H3000000
        Hair = &H7000000
        Thin_Solid = Thin
        xlRegular = Thin
        e_Hair = Hair
    End Enum

    ''' <summary>罫線の色。</summary>
    Public Enum xlColor
        Black = &H70000008
        clBlack = Black
        e_Black = Black
        BiG = Black
        Automatic = &H70000000
        NO_COLOR = -1
        Gray15 = &H700000F
        Gray50 = &H7000010
    End Enum

    ''' <summary>文字飾り (組み合わせ可)。</summary>
    <Flags>
    Public Enum FontStyle
        Bold = 1
        Italic = 2
        UnderLine = 4
        UnderLineDouble = 8
    End Enum

    ''' <summary>横位置。</summary>
    Public Enum HorizontalAlignment
        Left = 21
        Center = 22
        Right = 23
    End Enum

    ''' <summary>ビューアの帳票枠の表示。</summary>
    Public Enum ReportFrame
        None = 0
        [Default] = 1
    End Enum

    ''' <summary>エラー番号 (Error イベント / CellReport.ErrorNo)。</summary>
    Public Enum ErrorNo
        None = 0
        FontNotFound = 1
        NotExistsMarkCell = 2
        CellOutOfRange = 3
        Essen_Is_Not_Checked_When_Page_Break = 4
    End Enum

    ''' <summary>保存するブックの形式。</summary>
    Public Enum ExcelVersion
        Excel2007 = 0
    End Enum

End Namespace
