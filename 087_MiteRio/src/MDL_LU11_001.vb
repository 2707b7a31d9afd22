' Holds the search conditions for a billing list report: an enum of its sort orders and a
' structure of filter fields. Initialize returns every field of that structure to its default
' before a new search.
Option Strict On
Option Compare Binary
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports VBReport
Imports VBReport.Document
Imports VBReport.Shared
Imports VBReport.Viewer
Imports MiteRio.FK01
Imports MiteRio.FKDef

Module MDL_LU11_001

    '請求票票帳票種別
    Enum enmTyohyo
        ''' <summary>
        ''' Being the first member, SeqskCd has value 0, so it is also the sort order of a Joken
        ''' that was never initialized.
        ''' </summary>
        SeqskCd      '請求先コード順
        Tan_SeqskCd  '担当者コード順
        Bnr1_SeqskCd '得意先分類１順
        Tiku_SeqskCd  '地区順
    End Enum


    ''' <summary>
    ''' 検索条件コンポーネント項目
    ''' </summary>
    Public Structure Joken
        'チェック条件
        Public SimeYmd As String        ' 締年月日

        Public Tyohyo As enmTyohyo          '帳票種類
        Public onlyPreSime As Boolean    'All or 直近印

        Public NyukinGrpKbn As String
        Public SeqskCdFr As String
        Public SeqskCdTo As String
        Public TokskBnrCd1 As String
        Public TanCd As String
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public JigyouCd As String
        Public FuyoFukumu As Boolean
        Public Jogai As FK26.enmFk26Jogai

        'クリア処理
        Public Sub Initialize()
            SimeYmd = ""
            ' Reset to the first sort order and to all closing dates rather than only the latest.
            Tyohyo = enmTyohyo.SeqskCd
            onlyPreSime = False

            NyukinGrpKbn = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            TokskBnrCd1 = ""
            TanCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            ' JigyouCd is prefilled with FK01.gstrInpJigyou only when the configured initial
            ' setting equals LoginJigyou. Any other setting leaves the field empty.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            FuyoFukumu = False
            Jogai = FK26.enmFk26Jogai.None
        End Sub

    End Structure

End Module
