' Designer half of a form class derived from FRM_COM01_001, holding style-name constants, state
' fields for loaded records, the current row, column and editor, grid column indexes, and
' WithEvents controls. No logic runs here; members are only declared.
Imports FarPoint.Win.Spread
Imports VBReport
Imports FarPoint.CalcEngine
Imports System.ComponentModel
Imports GrapeCity.Cells.KeyMan
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' One style name per cell kind: delete check box, text, right-aligned text and integer.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "メンバー"

    ''' <summary>
    ''' No initializer, so the list stays Nothing until assigned.
    ''' </summary>
    Private m_tokskData As List(Of CLS_M32_Toksk.gtypToksk)   '読込データ格納 共通格納場所
    Private m_grpSyosaiHeight As Integer             '詳細部の高さを記録する
    Private m_curTaisyo As enmTaisyo                '現在の対象マスタ情報(明細か補助か)
    Private m_curRow As Integer                     '一覧更新時に内部変数にも値を入れる
    Private m_curCol As Integer                     '更新時にRowEnter、ColEnter処理が残っている時があるので更新時に
    ' 内部変数にも入れておく
    Private m_curEditor As Control                   '現在のエディターコントロール　ＢＩ対応用
    ''' <summary>
    ''' Column indexes are plain Integers, so each is 0 until set; the two check-box columns are
    ''' kept apart.
    ''' </summary>
    Private m_chgCol As Integer                'チェックボックス列
    Private m_delCol As Integer                'チェックボックス列
    Private m_cdCol As Integer                'コード列
    Private m_nmCol As Integer                '名称列
    Private m_rmCol As Integer                '略名列
    Private m_trkCol As Integer               '取手区分列
    Private m_mode As MyMode                 'モード
    Private m_targetHjo As hjoCheck                  '処理フラグ 補助科目のチェックをクリアするかどうかに利用

#End Region

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control to a field
    ''' moves its handlers to that control.
    ''' </summary>
    Friend WithEvents txtJidoKozaNo As Ctl_GcColorText
    Friend WithEvents txtJidoSitenNm As Ctl_GcColorText
    Friend WithEvents txtJidoSitenCd As Ctl_GcColorText
    Friend WithEvents txtJidoBankNm As Ctl_GcColorText
    Friend WithEvents txtJidoBankCd As Ctl_GcColorText
    Friend WithEvents Label84 As Label
    Friend WithEvents txtIraininNm As Ctl_GcColorText
    Friend WithEvents lblTitle_IraininNm As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents Label94 As Label
    Friend WithEvents lblGaikoku_Title As Label
    Friend WithEvents lblTukaCd_Title As Label
    Friend WithEvents DetailAccountingPanel As Panel
    Friend WithEvents Label64 As Label
    Friend WithEvents cboFindNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents Label15 As Label

End Class
