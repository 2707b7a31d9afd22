' Designer-managed half of a form derived from FRM_COM01_001 that releases the designer's
' component container when disposed and declares the form's shared settings. These settings are
' cell style names, program ID and executable name pairs for launching slip entry programs, and an
' Excel sheet name. It also declares the launch mode, a result DataSet and one integer control
' flag per slip type.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, not during finalization,
        ' and only if the designer ever created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after this form's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数宣言"

    '共通
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_KIN As String = "styKin"

    '起動プログラムID
    '　　→forms.comのsubExec呼出時に指定するプログラムID
    'C_〇〇_PGID : 〇〇入力の起動時プログラムID
    'C_〇〇_EXENAME : 〇〇入力の起動時exe名
    '売上伝票入力
    Private Const C_JYU_PGID As String = "D06"
    ''' <summary>
    ''' Each program ID is paired with the executable name beside it, so changing one means changing
    ''' its partner.
    ''' </summary>
    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"

    '販売伝票入力
    '販売一覧表遷移用
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"

    '販売伝票入力
    '在庫移動一覧表遷移用
    Private Const C_HTU_PGID As String = "D21"
    ''' <summary>
    ''' D11 and D21 launch the same slip entry type, chosen by whether the user came from the sales
    ''' list or the stock transfer list.
    ''' </summary>
    Private Const C_HTU_EXENAME As String = "FkHb_D21.exe"

    '仕入伝票入力
    Private Const C_SIR_PGID As String = "D31"
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"

    '商品製造伝票入力
    Private Const C_PRD_PGID As String = "D61"
    Private Const C_PRD_EXENAME As String = "FkHb_D61.exe"

    'EXCELシート名(明細)
    Private Const C_XLS_SHEET_NM_MEI As String = "伝票リレー一覧表"

#End Region

#Region "メンバー変数"

    '起動元Mode
    Private m_mode As MyMode

    'DataSet(処理結果)
    Private m_ds As DataSet

    '起動元制御区分
    '売上伝票入力
    '販売伝票入力
    Private m_nKyokaKbn_Uri As Integer
    '在庫移動
    Private m_nKyokaKbn_Htu As Integer
    '仕入伝票入力
    Private m_nKyokaKbn_Sir As Integer
    '入出金伝票入力
    Private m_nKyokaKbn_Nsk As Integer
    '経理伝票入力
    Private m_nKyokaKbn_Kyk As Integer
    '商品製造伝票入力
    Private m_nKyokaKbn_Prd As Integer

    '印字パラメータ格納

#End Region

End Class
