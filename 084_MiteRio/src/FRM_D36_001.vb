<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D36_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, never from a
        ' finalizer. The components field stays Nothing when the designer created none, so both
        ' checks are needed before calling it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last and unconditionally, so its cleanup runs even when
        ' components is Nothing or disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents btnJidouKesikomi As Button
    Friend WithEvents btnEditor_Kesi As Button

#Region "定数"
    Private Const C_GAMEN_NAME As String = "個別支払消込"

#End Region

#Region "変数"
    'スプレッドID構造体
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    'グリッドカーソル行
    'グリッドカーソル列
    'スプレッドのコントロールハンドル
    Private m_curEditor As Control
    'スプレッドマウスダウンフラグ
    ''' <summary>
    ''' Holds the enum's zero value until first assigned, whether or not zero is a named member of
    ''' MyMode.
    ''' </summary>
    Private m_Mode As MyMode
    '権限
    Private m_Kengen As typKengen

    ''' <summary>
    ''' Declared without bounds, this array is Nothing until assigned, so any reader must test for
    ''' Nothing before reading its length or indexing it.
    ''' </summary>
    Private m_SirHd() As MDL_D36_001.gtypSirHd

    '合計(総額)
    Private m_Total As typTotal
    ''' <summary>
    ''' Structure fields start at their default values, so every member reads as zero, False or
    ''' Nothing until set.
    ''' </summary>
    Private m_BgKousin As typBgKousinInfo

#End Region

End Class
