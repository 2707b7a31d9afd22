' Opens a modal reference dialog that lists rows supplied by the caller and reports which row was
' chosen. ShowSansyo checks the row list and copies the first-column title, column styles and rows
' into the public module field m_SansyoInfo. It then constructs FRM_FK05 and shows it over the
' owner form. Once the dialog closes, it reads the selected index back from that same field, so
' the field carries state across the modal call. Failures are shown in a message box captioned
' FK05, and the function returns 0 or -255.
Option Explicit On

Imports MiteRio.SubMain
Imports MiteRio.FK01
Imports MiteRio.FK05
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Runtime.InteropServices

Public Module FK05
    '------------------------------------------------------------------------------------
    '共通宣言 *************************************************************************
    '------------------------------------------------------------------------------------
    Private Const C_MODULE_NAME As String = "FK05"

    '------------------------------------------------------------------------------------
    '列スタイル用構造体
    '------------------------------------------------------------------------------------
    Public Structure gtypFK05ColStyle
        ''' <summary>
        ''' Holds the title, alignment, width and visibility of one grid column; Initialize leaves a
        ''' column untitled, left-aligned, zero width and hidden.
        ''' </summary>
        Dim Title As String
        Dim HAlign As CellHorizontalAlignment
        Dim Width As Integer
        Dim Visible As Boolean
        Public Sub Initialize()
            Title = ""
            HAlign = CellHorizontalAlignment.Left
            Width = 0
            Visible = False 'true:参照に表示してほしい項目と設定する  false:システム使用
        End Sub
    End Structure

    '------------------------------------------------------------------------------------
    '列スタイル用構造体まとめ
    '------------------------------------------------------------------------------------
    Public Structure gtypFK05ColStyles
        ''' <summary>
        ''' Nine column slots, Col_0 to Col_8, the same count as the fields Fld_0 to Fld_8 in
        ''' gtypFK05Data; FrozenColCnt is 0 after Initialize.
        ''' </summary>
        Dim Col_0 As gtypFK05ColStyle
        Dim Col_1 As gtypFK05ColStyle
        Dim Col_2 As gtypFK05ColStyle
        Dim Col_3 As gtypFK05ColStyle
        Dim Col_4 As gtypFK05ColStyle
        Dim Col_5 As gtypFK05ColStyle
        Dim Col_6 As gtypFK05ColStyle
        Dim Col_7 As gtypFK05ColStyle
        Dim Col_8 As gtypFK05ColStyle
        Dim FrozenColCnt As Integer
        '------------------------------------------------------------------------------------
        '機能：変数初期化
        '------------------------------------------------------------------------------------
        Public Sub Initialize()
            Col_0.Initialize()
            Col_1.Initialize()
            Col_2.Initialize()
            Col_3.Initialize()
            Col_4.Initialize()
            Col_5.Initialize()
            Col_6.Initialize()
            Col_7.Initialize()
            Col_8.Initialize()
            FrozenColCnt = 0
        End Sub
    End Structure

    '------------------------------------------------------------------------------------
    '参照データ構造体
    '------------------------------------------------------------------------------------
    Public Structure gtypFK05Data
        ''' <summary>
        ''' One row of reference data held as nine strings; Initialize sets each one to an empty
        ''' string rather than Nothing.
        ''' </summary>
        Dim Fld_0 As String '検索項目0
        Dim Fld_1 As String '検索項目1
        Dim Fld_2 As String '検索項目2
        Dim Fld_3 As String '検索項目3
        Dim Fld_4 As String '検索項目4
        Dim Fld_5 As String '検索項目5
        Dim Fld_6 As String '検索項目6
        Dim Fld_7 As String '検索項目7
        Dim Fld_8 As String '検索項目8
        '------------------------------------------------------------------------------------
        '機能：変数初期化
        '------------------------------------------------------------------------------------
        Public Sub Initialize()
            Fld_0 = ""
            Fld_1 = ""
            Fld_2 = ""
            Fld_3 = ""
            Fld_4 = ""
            Fld_5 = ""
            Fld_6 = ""
            Fld_7 = ""
            Fld_8 = ""
        End Sub
    End Structure

    '------------------------------------------------------------------------------------
    '返却用構造体
    '------------------------------------------------------------------------------------
    Public Structure gtypFK05Info
        '基本データ
        Dim DenNoJpnNm As String
        Dim ColStyles As gtypFK05ColStyles
        Dim DataLst As List(Of gtypFK05Data)
        Dim SelIdx As Integer
        '------------------------------------------------------------------------------------
        '機能：変数初期化
        '------------------------------------------------------------------------------------
        Public Sub Initialize()
            ' A default first-column title, which ShowSansyo overwrites with the caller's value
            ' right after calling Initialize.
            DenNoJpnNm = "伝票No"
            ColStyles.Initialize()
            DataLst = New List(Of gtypFK05Data)
            DataLst.Clear()
            ' SelIdx starts at 0, and that is what ShowSansyo reports unless the value changes
            ' while the dialog is open.
            SelIdx = 0
        End Sub
    End Structure

    '------------------------------------------------------------------------------------
    '機能：グリッドに表示する参照データを設定して、参照を開始する
    '引数：(INP)PI_OwnerForm         :オーナーフォームオブジェクト
    '    ：(INP)PI_DenNoJpnNm        :1列目タイトル「伝票No」
    '    ：(INP)PI_ColStyles         :参照用列スタイルカラム構造体配列
    '    ：(INP)PI_DataLst           :参照用データ構造体配列（※キー項目１）
    '    ：(OUT)PO_SelIdx            :選択インデックス
    '    ：戻り値                     :0:正常終了 -255:異常終了
    '備考：
    '------------------------------------------------------------------------------------
    Public Function ShowSansyo( _
            ByRef PI_OwnerForm As Windows.Forms.Form, _
            ByVal PI_DenNoJpnNm As String, _
            ByVal PI_ColStyles As gtypFK05ColStyles, _
            ByVal PI_DataLst As List(Of gtypFK05Data), _
            ByRef PO_SelIdx As Integer) As Integer

        Dim strErrMsg As String = "" 'エラーメッセージ
        Dim objFRM_FK05 As FRM_FK05 = Nothing

        ' Preset to -255 so that every early exit (a bad list, Abort or an exception) returns
        ' failure; only the success path sets 0.
        ShowSansyo = -255

        Try

            ' Set first so that the output is 0 on every failure path as well.
            PO_SelIdx = 0

            ' Nothing and empty lists are rejected before any form is created; the message box in
            ' Finally reports them.
            If PI_DataLst Is Nothing Then
                strErrMsg = "FK05.ShowSansyoForJyuNo引数エラー" & vbCrLf & _
                             "PI_DataLstがNothingです"
                Exit Try
            End If

            If PI_DataLst.Count = 0 Then
                strErrMsg = "FK05.ShowSansyoForJyuNo引数エラー" & vbCrLf & _
                             "PI_DataLstが空です"
                Exit Try
            End If

            ' Initialize resets the module-level field before the caller's values are copied in,
            ' so SelIdx from an earlier call does not carry over; DataLst then refers to the
            ' caller's own List object, not a copy.
            With m_SansyoInfo
                .Initialize()
                .DenNoJpnNm = PI_DenNoJpnNm
                .ColStyles = PI_ColStyles
                .DataLst = PI_DataLst
            End With

            objFRM_FK05 = New FRM_FK05()

            ' If DialogResult is Abort straight after construction, the dialog is not shown;
            ' strErrMsg stays empty, so the call returns -255 with no message and Finally disposes
            ' the form.
            If objFRM_FK05.DialogResult = Windows.Forms.DialogResult.Abort Then
                'ダイアログを表示しない
                Exit Try
            End If

            ' ShowDialog blocks until the form closes, so the selected index below is read only
            ' after the dialog has finished.
            objFRM_FK05.ShowDialog(PI_OwnerForm)
            objFRM_FK05.Dispose()
            ' Setting Nothing after Dispose keeps Finally from disposing the form a second time.
            objFRM_FK05 = Nothing

            ShowSansyo = 0

            PO_SelIdx = m_SansyoInfo.SelIdx

            Exit Try

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with the
            ' declaring type and method name.
            Dim st As StackTrace = New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                      sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                      sf.GetMethod().Name
            Exit Try

        Finally
            ' Errors during disposal are swallowed so that they cannot replace the result or the
            ' message already set.
            If objFRM_FK05 IsNot Nothing Then
                Try
                    objFRM_FK05.Dispose()
                    objFRM_FK05 = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Only paths that set a message show the box, so the Abort path returns silently.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_MODULE_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '------------------------------------------------------------------------------------
    '参照に表示するための情報（構造体）
    '------------------------------------------------------------------------------------
    Public m_SansyoInfo As gtypFK05Info
End Module
