' Declares the private types this class works with: typResult holds one settlement-document
' record, MyMode names the class's modes, and colIdx gives column positions. A typResult variable
' should have Initialize called first so its fields hold defined defaults rather than Nothing.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports jp.co.cytalia.util.cmd
Imports jp.co.cytalia.util.def
Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

#Region "メイン処理"

    '/*===========================================================================*/
    '/* 定数・変数宣言                                                            */
    '/*===========================================================================*/
    Private Structure typResult
        Dim SEQSK_CD As String             '清算書コード
        Dim SEQSK_NM1 As String            '清算書名称１
        Dim SEQSK_NM2 As String            '清算書名称２
        Dim SEQSK_RM As String             '清算書備考
        Dim ST_SEZN_YMD As String          '施設整備年月日
        Dim ST_SEZN_KIN As Decimal         '施設整備金額
        Dim TIKU_CD As String              '地区コード
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl  '実績取込端数()
        Dim EIG_TNT_CD As String           '営業担当者コード
        Dim TOKSK_BNR_CD1 As String        '特筆事項番号１
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl    'カラム追加
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl     'カラム追加
        Dim SEIQ_SIM_YMD As String         '請求締め年月日
        Dim SIME_TIME As String            '締め時刻（時・分）
        Dim SEIQ_KAKUTEI_YMD As String     '請求確定年月日
        Dim KAKUTEI_TIME As String         '確定時刻（時・分）
        Dim SIME_GO_HENKO_FL As Integer    '締め後変更区分
        Dim NYUKIN_GRP_KBN As String       '入金グループ区分
        Dim CNTER As Integer               'カウンタ
        Dim M29_BUKA_CD As String          '部課コード
        Dim M28_JIGYOU_CD As String        '事業所コード
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
        ''' <summary>
        ''' Resets every field, including the nested SimeYmdChkArgs, so strings become empty and the
        ''' enum fields take Down and SeiqSoto.
        ''' </summary>
        Sub Initialize()
            Me.SEQSK_CD = ""
            Me.SEQSK_NM1 = ""
            Me.SEQSK_NM2 = ""
            Me.SEQSK_RM = ""
            Me.ST_SEZN_YMD = ""
            Me.ST_SEZN_KIN = 0
            Me.TIKU_CD = ""
            Me.KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            Me.EIG_TNT_CD = ""
            Me.TOKSK_BNR_CD1 = ""
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.SEIQ_SIM_YMD = ""
            Me.SIME_TIME = ""
            Me.SEIQ_KAKUTEI_YMD = ""
            Me.KAKUTEI_TIME = ""
            Me.SIME_GO_HENKO_FL = 0
            Me.NYUKIN_GRP_KBN = ""
            ' CNTER alone starts at -1, a value outside any zero-based position, so a reset record
            ' can be told apart from one pointing at the first entry.
            Me.CNTER = -1
            Me.M29_BUKA_CD = ""
            Me.M28_JIGYOU_CD = ""
            Me.SimeYmdChkArgs.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Values are explicit, and InitErr is 0, so a MyMode variable never assigned reads as InitErr.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Joken = 1
        Kekka = 2
    End Enum

    ''' <summary>
    ''' Members number from 0, so SEQSK_CD is 0 and NYUKIN_GRP_KBN is 6, making ColCnt 7, the count
    ''' of columns above it; it stays correct when a column is inserted before it.
    ''' </summary>
    Private Enum colIdx As Integer
        SEQSK_CD           '清算書コード
        SEQSK_NM1          '清算書名称１
        SEQSK_NM2          '清算書名称２
        SEIQ_SIM_YMD       '請求締め年月日
        SIME_TIME          '締め時刻(時・分)
        SIME_GO_HENKO_FL   '締め後変更区分
        NYUKIN_GRP_KBN     '入金グループ区分
        ColCnt             'データフィールド最大数
    End Enum

#End Region

End Class
