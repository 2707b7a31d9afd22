' Shows a report document in a maximized preview form, and can also print it or save it as an
' Excel file with no further user input. The constructor sets up the viewer control and settles
' the printer: a name given by the caller wins, otherwise the IniPrinter entry of the INI file,
' otherwise the system default printer. SetDocument must be called before PrintDirect or
' ExcelOutDirect, because it reapplies that printer and hands the document to the viewer.
' SetDocument, PrintDirect, ExcelOutDirect and the closing handler each catch every exception,
' show it in a message box titled with the module name, and return normally.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports AdvanceSoftware
Imports System.Drawing.Printing

Public Class FRM_COM01_Preview
    '*****************************************************************
    '*　<クラス名>     :  FRM_Preview
    '*　<機能>         :  プレビュー処理
    '*****************************************************************

    Private Const C_MODULE_NAME As String = "印刷・プレビュー"

    ''' <summary>
    ''' Holds the document last passed to SetDocument, and is Nothing until then.
    ''' </summary>
    Private m_document As VBReport.Document
    ''' <summary>
    ''' Printer name that SetDocument reapplies to the viewer; it is settled once, in the
    ''' constructor.
    ''' </summary>
    Private m_PrinterNm As String = ""

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <param name="PI_DialogTitle">  I/ プレビュータイトル設定</param>
    ''' <param name="PI_SaveFileNm">   I/ 保存ファイル名設定設定</param>
    ''' <param name="PI_PrinterNm">    I/ プリンタ名</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PI_DialogTitle As String, ByVal PI_SaveFileNm As String, ByVal PI_PrinterNm As String)

        ' デザイナで必要です。
        InitializeComponent()

        ' プレビュー処理
        Me.Text = PI_DialogTitle
        Me.WindowState = FormWindowState.Maximized

        With Me.ViewerControl1
            .OverFit = True                '全体表示
            .ViewZoom = -1                 '縮小率
            .SaveMessage = ""              '確認メッセージを無効にする
            .SaveFileName = PI_SaveFileNm  '保存ファイル名設定
            .ShowUseExcelPrint = False

            Dim WRK_DefaultPrinterNM As String
            ' A Nothing printer name throws here, since Trim is called on it and the constructor
            ' has no handler.
            If PI_PrinterNm.Trim() = "" Then
                'プリンタ名が未設定の場合
                'プリンタ一覧 取得
                Dim wksPrintDoc As New PrintDocument()
                '最初のプリンタ名を取得
                m_PrinterNm = wksPrintDoc.PrinterSettings.PrinterName()
            Else
                m_PrinterNm = PI_PrinterNm
            End If

            ' Blank before the read, so the XPS branch below is taken whenever the call leaves it
            ' unchanged.
            WRK_DefaultPrinterNM = ""
            Call Com05.Com05_IniGet(FK01.gstrMyIniFullPath, "Printer", "IniPrinter", WRK_DefaultPrinterNM)

            ' SetDocument calls SetPrinter again whenever m_PrinterNm is non-blank, so only the
            ' IniPrinter value, kept in m_PrinterNm when no printer name was given, lasts after a document is set.
            If WRK_DefaultPrinterNM = "" Then
                ' With no caller name and no INI entry, m_PrinterNm already holds the system
                ' default printer, so this setting is replaced at the next SetDocument whenever
                ' that name is non-blank.
                .SetPrinter(False, "Microsoft XPS Document Writer")
            Else
                .SetPrinter(False, WRK_DefaultPrinterNM)
                ' Example: a caller name of "" with INI "PR1" gives m_PrinterNm "PR1", while a
                ' caller name of "PR2" keeps "PR2" whatever the INI holds.
                If PI_PrinterNm.Trim() = "" Then
                    m_PrinterNm = WRK_DefaultPrinterNM
                End If
            End If

        End With


    End Sub

    ''' <summary>
    ''' ビュワーに表示するドキュメントを指定
    ''' </summary>
    ''' <param name="PI_Doc">インスタンス</param>
    ''' <remarks></remarks>
    Public Sub SetDocument(ByVal PI_Doc As VBReport.Document)
        Dim wksErrMessage As String = ""

        Try

            m_document = PI_Doc

            m_document.PdfTitle = ""

            ' The viewer is cleared first, and the printer is set before Document is assigned, so
            ' the new document is shown with the chosen printer.
            ViewerControl1.Clear()

            If m_PrinterNm.Trim() <> "" Then
                'プリンタ名が設定されていた場合
                'に名称を設定する。
                ViewerControl1.SetPrinter(False, m_PrinterNm)
            Else
                'プリンタ名が 未設定の場合
                '処理なし（デフォルトプリンタ）
            End If

            '出力対象のレポートを指定(プレビュー)する
            ViewerControl1.Document = m_document

            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message names this class
            ' and method rather than where the exception arose.
            Dim wksST As New System.Diagnostics.StackTrace()
            Dim wksSF As System.Diagnostics.StackFrame = wksST.GetFrame(0)
            wksErrMessage = ex.Message & vbNewLine & vbNewLine & wksSF.GetMethod.ReflectedType.ToString & vbNewLine & wksSF.GetMethod().Name
        Finally

            ' The Exit Sub inside Try still runs this Finally, but the message is empty on
            ' success, so nothing is shown.
            If wksErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(wksErrMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintDirect()
        Dim wksErrMessage As String = ""

        Try
            ' Prints the document from SetDocument to the printer applied there. If PrintOut
            ' throws, Clear is skipped and the viewer keeps the document.
            ViewerControl1.PrintOut()
            Me.ViewerControl1.Clear()
            Exit Sub

        Catch ex As Exception
            Dim wksST As New System.Diagnostics.StackTrace()
            Dim wksSF As System.Diagnostics.StackFrame = wksST.GetFrame(0)
            wksErrMessage = ex.Message & vbNewLine & vbNewLine & wksSF.GetMethod.ReflectedType.ToString & vbNewLine & wksSF.GetMethod().Name
        Finally

            If wksErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(wksErrMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Excel出力処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ExcelOutDirect()
        Dim wksErrMessage As String = ""

        Try
            ' Writes to the SaveFileName given to the constructor in the Excel 2007 format, then
            ' clears the viewer.
            ViewerControl1.SaveAs(ViewerControl1.SaveFileName, VBReport.ExcelVersion.Excel2007)
            Me.ViewerControl1.Clear()
        Catch ex As Exception
            Dim wksST As New System.Diagnostics.StackTrace()
            Dim wksSF As System.Diagnostics.StackFrame = wksST.GetFrame(0)
            wksErrMessage = ex.Message & vbNewLine & vbNewLine & wksSF.GetMethod.ReflectedType.ToString & vbNewLine & wksSF.GetMethod().Name
        Finally

            If wksErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(wksErrMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the viewer as the form closes. A failure is only reported, and closing goes ahead
    ''' because e.Cancel is never set.
    ''' </summary>
    Private Sub FRM_COM01_Preview_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim wksErrMessage As String = ""

        Try
            Me.ViewerControl1.Clear()
            Exit Sub
        Catch ex As Exception
            Dim wksST As New System.Diagnostics.StackTrace()
            Dim wksSF As System.Diagnostics.StackFrame = wksST.GetFrame(0)
            wksErrMessage = ex.Message & vbNewLine & vbNewLine & wksSF.GetMethod.ReflectedType.ToString & vbNewLine & wksSF.GetMethod().Name
        Finally

            If wksErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(wksErrMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
