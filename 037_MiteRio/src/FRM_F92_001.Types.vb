' Declares the nested types that FRM_F92_001 uses. Two small record structures each have an
' Initialize method that resets every field, and a private enum names the screen's initialisation
' and list states. enmCol and enmTaisyo give integer positions for the list.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class FRM_F92_001
	Inherits FRM_COM01_001

#Region "定数定義"

    Public Structure BtoBSiyoChechk
        Public TokskCd As String
        Public OldNm1 As String
        Public OldNm2 As String
        Public BtoBUserTokskCd As String

        Public Sub Initialize()
            TokskCd = ""
            OldNm1 = ""
            OldNm2 = ""
            BtoBUserTokskCd = ""
        End Sub
    End Structure

    Public Structure hjoCheck
        Public hjoCd As String
        Public rowIdx As Integer

        Public Sub Initialize()
            hjoCd = ""
            ' -1 is outside every zero-based row index, so a reset record points at no row.
            rowIdx = -1
        End Sub
    End Structure

    '初期処理モード
    Private Enum MyMode As Integer
        InitErr = 0   '初期処理エラー
        Init = 1            '初期処理
        ItiranInit = 2      '一覧初期化
        ItiranChanged = 3   '一覧変更
    End Enum


    ''' <summary>
    ''' Only HenkoFlg has an explicit value (0) and each later member takes the next integer, so
    ''' inserting or reordering a member shifts the index of every column after it.
    ''' </summary>
    Public Enum enmCol      '一覧列情報
        HenkoFlg = 0        '変更フラグ
        RenkeiKbn           '連携区分
        RenkeiKbnNm         '連携区分名 
        TokskCd             '得意先コード
        TokskNm             '得意先名
        TokskNm1            '得意先名1
        TokskNm2            '得意先名2
        KeisyoNm            '敬称名
        TrkYmd              'FK建値情報登録年月日
        RiyoKbn             '利用区分
        RiyoKbnNm           '利用区分名
        MailAddress         'ユーザー情報：メールアドレス
        TokskRm             '取引先略称名
        UserNm              'ユーザー情報：氏名
        RenkeiYmd           '連携ステータス更新年月日 
    End Enum
    '対象一覧
    Public Enum enmTaisyo
        Itiran = 0          '一覧対象       
    End Enum

#End Region

End Class
