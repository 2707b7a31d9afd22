''' <summary>
''' MDL_LU02_Main は gitem__m_JOKEN_FMT_TXT をこの型で宣言するが、どのファイルにもこの型は無く、
''' 部品のどこもそのメンバーを使わない。宣言が通るだけの、最も簡素な形（名前の frm から画面とする）。
''' </summary>
Public Class frmTxtSetting
    Inherits System.Windows.Forms.Form
End Class
