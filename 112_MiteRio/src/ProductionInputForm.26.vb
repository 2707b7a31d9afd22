' Declares the private structures and enums that the rest of this partial form class works with,
' plus two public delegate types whose sender is passed ByRef. The only code is the Initialize
' methods. Each resets its structure's fields to chosen starting values, and these often differ
' from a fresh structure's defaults of 0, False and Nothing, so callers must invoke Initialize
' explicitly. The fldId enum gives fixed grid column positions, and the other enums name the
' modes, task kinds and outcomes that the structures record.
Option Explicit On
Option Strict On
Imports GrapeCity.Framework.Controls
Imports GrapeCity.Framework.Utilities
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001
    ''' <summary>
    ''' There is no Initialize here, so a new value has all four flags False until code sets them.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
    End Structure
    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim RowAdd As Boolean
        Dim RowDel As Boolean
        Dim RowMov As Boolean
        Dim DbKousin As Boolean
        ''' <summary>
        ''' Grants all five permissions, whereas a freshly declared value has every flag False.
        ''' </summary>
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure
    Private Structure typBdTotal
        Dim LineCnt As Integer
        Dim KIN As Decimal
        Dim JUR As Decimal
        Sub Initialize()
            LineCnt = 0
            KIN = 0
            JUR = 0
        End Sub
    End Structure
    Private Structure typTarget
        Dim JDATA_NO As Integer
        Dim JMEI_SEQ As Integer
        Dim DATA_NO As Integer
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        ''' <summary>
        ''' Sets UpDown for KNG_HSU_FL instead of leaving whichever member has the underlying value
        ''' 0.
        ''' </summary>
        Sub Initialize()
            JDATA_NO = 0
            JMEI_SEQ = 0
            DATA_NO = 0
            KNG_HSU_FL = FKDef.genmKngHsuFl.UpDown
        End Sub
    End Structure
    Private Structure typKjnDate
        Dim StartUpSysYmd As String
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Dim DefaultDenYmd As String
        ''' <summary>
        ''' StartUpSysYmd is not reset, so calling Initialize keeps whatever value it already holds.
        ''' </summary>
        Public Sub Initialize()
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure
    ''' <summary>
    ''' DelChk through CHECK_MK take the values 0 to 20, which makes Count_Dsp 21, the size of the
    ''' first group; the second group runs from 21 to 31, which makes Count_All 32.
    ''' </summary>
    Private Enum fldId
        DelChk = 0
        DENKU_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_CD
        SOUKO_RM
        LOT_NO
        LOT_RENBAN
        SELL_BY_YMD
        G_TANKA_FL
        KOUSEI_SUR
        SUR
        TANI_NM
        KOUSEI_JUR
        JUR
        TANKA
        KIN
        BIKOU
        BIKOU2
        CHECK_MK
        Count_Dsp

        ''' <summary>
        ''' Pinned to 21, the same value as Count_Dsp, so the second group starts right after the
        ''' first. Adding a member before Count_Dsp without raising this number would give two
        ''' columns the same index.
        ''' </summary>
        MEI_SEQ = 21
        DENKU_CD
        HIN_SYU_CD
        HIN_SYU_BNR
        Hin_LOT_FL
        Hin_TANI_JUR
        Hin_HIRI_SUR
        Hin_ZAIKO_YOUHI
        Hin_GENKA_HOU
        Hin_KNG_HSU_FL
        LOT_IN_YMD

        Count_All
    End Enum
    ''' <summary>
    ''' InitErr is 0, so an unassigned MyMode variable reads as InitErr.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        AddKeyInput
        EditKeyInput
        DeleteKeyInput
        AddDetailInput
        EditDetailInput
        DeleteDetailInput
    End Enum
    Private Enum bgKousinType
        Empty = 0
        DataInsert
        DataUpdate
        DataDelete
    End Enum
    ''' <summary>
    ''' Ok is the zero value here, unlike bgKousinType, where Empty is 0.
    ''' </summary>
    Private Enum bgKousinResult
        Ok
        Warikomi
        Err
    End Enum
    Private Structure typPreVal
        Dim GenkaKjnYmd As String
        Dim ZaikoKjnYmd As String
        Sub Initialize()
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
        End Sub
    End Structure
    Private Structure OrderBodyRecord
        Dim Hd_JDATA_NO As Integer
        Dim Hd_JYU_NO As String
        Dim Hd_CNTER As Integer
        Dim JMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim SYUKKA_FL As FKDef.genmSyukkaFl
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim HIN_SYU_CD As String
        Dim KAZEI_CD As String
        Dim ZEIRIT As Integer
        Dim TANKA_FL As String
        Dim G_TANKA_FL As String
        Dim IRI_SUR As Decimal
        Dim CASE_SUR As Decimal
        Dim CASE_TANI_NM As String
        Dim TANI_JUR As Decimal
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim JUR As Decimal
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim GENTANKA As Decimal
        Dim GEN_ZEIOFF As Decimal
        Dim NOUKI_YMD As String
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim CHECK_MK As Integer
        Dim DENKU_RM As String
        Dim SOUKO_RM As String
        Dim Sou_JIGYOU_CD As String
        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim KAZEI_RM As String
        Dim Hin_HIN_NM As String
        Dim Hin_HIN_NM2 As String
        Dim Hin_KOUSEI_FL As FKDef.genmKouseiFl
        Dim Hin_JIGYOU_CD As String
        Dim Hin_LOT_FL As FKDef.genmLotFl
        Dim Hin_KAZEI_URICD As String
        Dim Hin_KAZEI_SIRCD As String
        Dim Hin_LEAD_TIME As Integer
        Dim Hin_TANI_JUR As Decimal
        Dim Hin_HIRI_SUR As Decimal
        Dim Hin_JUR_TANI_NM As String
        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi
        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou
        Public Sub Initialize()
            Hd_JDATA_NO = 0
            Hd_JYU_NO = ""
            ' Hd_CNTER is reset to -1 while the other integer fields get 0, so a reset record can
            ' be told apart from one holding a real 0.
            Hd_CNTER = -1
            JMEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            HIN_SYU_CD = ""
            KAZEI_CD = ""
            ZEIRIT = 0
            ' Both price flags reset to "P" rather than to an empty string.
            TANKA_FL = "P"
            G_TANKA_FL = "P"
            IRI_SUR = 0
            CASE_SUR = 0
            CASE_TANI_NM = ""
            TANI_JUR = 0
            SUR = 0
            TANI_NM = ""
            JUR = 0
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            GENTANKA = 0
            GEN_ZEIOFF = 0
            NOUKI_YMD = ""
            BIKOU = ""
            BIKOU2 = ""
            CHECK_MK = 0
            DENKU_RM = ""
            SOUKO_RM = ""
            Sou_JIGYOU_CD = ""
            HIN_SYU_RM = ""
            ' CType(0, ...) yields the enum's zero value even when no member is declared with that
            ' value.
            HIN_SYU_BNR = CType(0, FKDef.genmHinSyuBnr)
            KAZEI_RM = ""
            Hin_HIN_NM = ""
            Hin_HIN_NM2 = ""
            Hin_KOUSEI_FL = FKDef.genmKouseiFl.SetHin
            Hin_JIGYOU_CD = ""
            Hin_LOT_FL = FKDef.genmLotFl.Normal
            Hin_KAZEI_URICD = ""
            Hin_KAZEI_SIRCD = ""
            Hin_LEAD_TIME = 0
            Hin_TANI_JUR = 0
            Hin_HIRI_SUR = 0
            Hin_JUR_TANI_NM = ""
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
        End Sub
    End Structure
    ''' <summary>
    ''' Ok is 0, so a default bgKickResult reads as Ok.
    ''' </summary>
    Private Enum bgKickResult
        Ok
        Err
    End Enum

    Private Enum bgKickType
        Empty = 0
        Sokuden
        Mst_NoWait
    End Enum

    Private Enum enmSokudenType
        None = 0
        MitLst
    End Enum
    ''' <summary>
    ''' IsEntryOk and IsKickOk both start False, so neither step counts as succeeded until code sets
    ''' it.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String    ' 「C31」など
        Dim TargetPgNm As String    ' 「商品マスタメンテナンス」など
        Dim TargetExeNm As String   ' 「FkHb_C31.exe」など
        Dim ExeFullPath As String   ' フルパスでのExe名
        Dim ExeCmdLine As String    ' Exeへ渡す起動パラメータ 
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String             ' 行の操作前LOT_IN_YMD
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim DenNoMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            ' Starts as Err, not the enum default Ok, so a Result that is never assigned reads as
            ' Err.
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            ' -1 lies outside any zero-based row or column index, so it means that no cell is
            ' chosen.
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure
    ''' <summary>
    ''' Because sender is ByRef, a handler can replace the reference the caller holds.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
End Class
