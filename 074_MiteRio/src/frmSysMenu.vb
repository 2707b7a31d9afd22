' Holds the declarations for the main menu form: message box titles, program ID strings in
' matching pairs, a few writable state fields, and the designer's control fields. Each control
' field is declared WithEvents, so event handlers in the class can bind to it with Handles
' clauses. Because a WithEvents field is a property, assigning a new control to it moves those
' bindings from the old control to the new one. The Excel and Word interop namespaces are imported
' under the aliases ExcelOLE2 and WordOLE2, so their types are written with those prefixes.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports ExShared
Imports ExShared.CFControl
Imports ExShared.MessBox
Imports ExShared.MessBoxHelper
Imports ExShared.MessDic
Imports ExShared.LogAuth
Imports ExShared.CtrlHelper
Imports ExShared.CommData
Imports ExShared.sapCmnLib
Imports ExShared.sapCmnLibCORE
Imports ExShared.sapCmnLibLog
Imports ExShared.CmBase
Imports ExShared.CmBaseSel
Imports GrapeCity.Core.SideMenus
Imports GrapeCity.Win.Editors
Imports ExShared.SelDialog
Imports ExShared.SelDialogPub

Imports ExcelOLE2 = Microsoft.Office.Interop.Excel
Imports WordOLE2 = Microsoft.Office.Interop.Word

Imports System.ServiceProcess ' 2021/05/06 Mod

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    'メッセージタイトル
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"
    ''' <summary>
    ''' A second title string kept beside the main menu title; both are Private, so only this class
    ''' can use them.
    ''' </summary>
    Private Const C_MSGBOX_PK_TITLE As String = "ふくろう食品"

    ''' <summary>
    ''' The settings and creation IDs come in pairs that share the last digit: F21 goes with C81,
    ''' F22 with C82, F23 with C83 and F24 with C84. The settings IDs begin with F and the creation
    ''' IDs with C.
    ''' </summary>
    Private Const C_PGID_YAYOI_SETTEI As String = "F21"

    Private Const C_PGID_YAYOI_SAKUSEI As String = "C81"

    Private Const C_PGID_BUGYO_SETTEI As String = "F22"

    Private Const C_PGID_BUGYO_SAKUSEI As String = "C82"

    Private Const C_PGID_BUGYO_I_SETTEI As String = "F23"

    Private Const C_PGID_BUGYO_I_SAKUSEI As String = "C83"

    Private Const C_PGID_DAIJIN_SETTEI As String = "F24"

    Private Const C_PGID_DAIJIN_SAKUSEI As String = "C84"
    'DBバックアップ
    Private Const C_PGID_DB_BACKUP As String = "F15"
    'ライセンスアクティベーション　2020/10/12
    Private Const C_PGID_LICENSE As String = "C02"
    ''' <summary>
    ''' It has no initializer, so it holds Nothing until assigned, and any read before then gets no
    ''' program ID.
    ''' </summary>
    Private mstrPgid As String
    'みはらし対象PGID

    '2020/07/02 情報パネルの暫定対応
    Private C_npnlDocWidth As Integer
    ''' <summary>
    ''' Despite the C_ prefix used by the constants above, this field and the one before it are
    ''' ordinary writable Integers. They start at 0, so a width read before assignment comes back as
    ''' 0.
    ''' </summary>
    Private C_npnlInfoWidth As Integer


    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can target it. Its events can only be attached
    ''' with AddHandler, and it stays Nothing until a label is assigned.
    ''' </summary>
    Private InfoLinkLabel As LinkLabel

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The numeric suffixes in this set are not consecutive: 1, 9 and 15 are absent. Code that
    ''' builds these names from an index must skip those numbers.
    ''' </summary>
    Friend WithEvents lblUriDoc_17 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_16 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_14 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_13 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_12 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_11 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_10 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_8 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_7 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_6 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUriDoc_2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPageTyohyoSir As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTyohyoZai As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This set covers 1 to 8, but 7 and 8 are listed out of order. Declaration order has no effect
    ''' on behaviour.
    ''' </summary>
    Friend WithEvents lblSirDoc_7 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_8 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_6 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_1 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Five labels numbered 1 to 5 with no gaps, unlike the lblUriDoc set.
    ''' </summary>
    Friend WithEvents lblZaiDoc_5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblZaiDoc_4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblZaiDoc_3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblZaiDoc_2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblZaiDoc_1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPageTyohyoNone As System.Windows.Forms.TabPage
    ''' <summary>
    ''' These identifiers contain Japanese characters as written. VB accepts Unicode letters in
    ''' names, so every reference must spell them exactly.
    ''' </summary>
    Friend WithEvents 仕入管理帳票ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫管理帳票ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The GrapeCity.Win.Editors import lets this type be named without its namespace elsewhere in
    ''' the class.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents btnZaiDoc As System.Windows.Forms.Button
    ''' <summary>
    ''' These buttons keep designer default names, so nothing in the name shows which menu action
    ''' each one starts.
    ''' </summary>
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents TabPageKaikei As System.Windows.Forms.TabPage
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents TabPageMst As System.Windows.Forms.TabPage
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    ''' <summary>
    ''' The numbered buttons from here run 49 to 64 and then 69 to 77. Numbers 65 to 68 are not
    ''' declared in this list.
    ''' </summary>
    Friend WithEvents TabPageSys As System.Windows.Forms.TabPage
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Button53 As System.Windows.Forms.Button
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Button55 As System.Windows.Forms.Button
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents Button57 As System.Windows.Forms.Button
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents Button69 As System.Windows.Forms.Button
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents Button72 As System.Windows.Forms.Button
    Friend WithEvents Button73 As System.Windows.Forms.Button
    Friend WithEvents Button74 As System.Windows.Forms.Button
    Friend WithEvents Button75 As System.Windows.Forms.Button
    Friend WithEvents Button76 As System.Windows.Forms.Button
    Friend WithEvents Button77 As System.Windows.Forms.Button
End Class
