' Saves and restores the user's chosen list columns as a text file of item IDs, one per line, at a
' path built by Com05_PathBuild from gstrMyRegDirNm. WriteSetteiFile writes m_itiranColSelect in
' order. ReadSetteiFile rebuilds m_itiranColSelect from that file and looks up each ID's name in
' m_itiranColList, so that list must be filled before reading. Both return 0 on success and -255
' after an exception, which is shown in a message box.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports GrapeCity.Win.Editors
Imports System.IO
Imports System.Reflection
Imports GrapeCity.Win.Editors.Fields

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001
#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when called through Dispose(); the base class is
        ' always called.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    Private Function WriteSetteiFile() As Integer
        '   戻り値     0=OK 0以外=NG


        Dim wstrMsg As String = ""
        ' -255 is kept only when an exception skips the later assignment of 0.
        Dim wRtn As Integer = -255
        Dim wSw As StreamWriter = Nothing
        Dim wFilePath As String = ""

        Try

            ' With no selection loaded yet, the method counts as a success and leaves any saved
            ' file untouched.
            If m_itiranColSelect Is Nothing Then
                wRtn = 0
                Exit Function
            End If

            Call Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", wFilePath)

            ' False overwrites the file, so the saved order matches the current selection order.
            wSw = New StreamWriter(wFilePath, False)

            For I As Integer = 0 To m_itiranColSelect.Count - 1
                wSw.WriteLine(m_itiranColSelect(I).itemId)
            Next

            wSw.Close()
            wSw.Dispose()
            wSw = Nothing

            wRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally

            ' This is non-Nothing only when writing failed partway, because the success path sets
            ' it to Nothing.
            If wSw IsNot Nothing Then
                wSw.Close()
                wSw.Dispose()
            End If

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return wRtn

    End Function
    Private Function ReadSetteiFile() As Integer
        '   戻り値     0=OK 0以外=NG


        Dim wstrMsg As String = ""
        Dim wRtn As Integer = -255
        Dim wSr As StreamReader = Nothing
        Dim wFilePath As String = ""

        Try
            ' The selection is replaced, not merged, even if reading fails later.
            m_itiranColSelect = New System.Collections.Generic.List(Of typItiranItem)

            Call Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", wFilePath)

            Try
                ' A missing or unreadable file falls back to selecting every column in
                ' m_itiranColList order, and the result is still 0.
                wSr = New StreamReader(wFilePath)
            Catch ex As Exception

                For j As Integer = 0 To m_itiranColList.Count - 1
                    Dim typ As New typItiranItem
                    typ.Initialize(m_itiranColList(j).itemId, m_itiranColList(j).itemNm)
                    m_itiranColSelect.Add(typ)
                Next

                wRtn = 0
                Exit Function
            End Try

            Dim wstrLine As String = wSr.ReadLine
            ' Reading stops at the first blank line or at end of file, because ReadLine then
            ' returns Nothing, which VB treats as equal to "".
            Do Until wstrLine = ""

                Try
                    ' A non-numeric line or an ID not found in m_itiranColList is skipped
                    ' silently; an ID repeated in the file adds a repeated entry.
                    Dim id As Integer = Integer.Parse(wstrLine)

                    For j As Integer = 0 To m_itiranColList.Count - 1
                        If m_itiranColList(j).itemId = id Then
                            Dim typ As New typItiranItem
                            typ.Initialize(m_itiranColList(j).itemId, m_itiranColList(j).itemNm)
                            m_itiranColSelect.Add(typ)
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                End Try

                wstrLine = wSr.ReadLine
            Loop

            wSr.Close()
            wSr.Dispose()
            wSr = Nothing

            wRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

        Finally

            If wSr IsNot Nothing Then
                wSr.Close()
                wSr.Dispose()
            End If

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' The result is 0 even when the file holds no valid IDs, which leaves the selection empty.
        Return wRtn

    End Function

End Class
