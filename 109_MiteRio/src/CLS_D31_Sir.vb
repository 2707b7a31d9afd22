' Reads 仕入 slip data through the shared Com01 connection and copies result rows into gtypSirHd
' values, either for one data number or for every slip the current search conditions select. Both
' readers build SQL with MakeSqlRead and run it with ExecuteAdapter into a temporary DataSet. They
' fill the header with SetToStructHd and, unless only headers are wanted, add body lines with
' SetToStructBd. Each returns 0 on success, 15 when ExecuteAdapter reports Inv, and -255 with
' PO_ErrMsg set otherwise; any DataSet created is disposed in the Finally block.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class CLS_D31_Sir

    Private Const C_CLASS_NAME As String = "CLS_D31_Sir"

    Private m_Com01 As Com01

    Public m_Joken As gtypSearch

    Public Sub New(ByRef PI_Com01 As Com01)

        ' Rejecting Nothing here lets every later call use m_Com01 without a null check.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_D31_Sir初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01

        m_Joken.Initialize()

    End Sub

    ''' <summary>
    ''' HB_仕入データを１伝票分取得する
    ''' </summary>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PO_Struct">出力データ構造体</param>
    ''' <param name="PO_ErrMsg">出力エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">見出しデータのみ取得する場合、True</param>
    ''' <returns>0:成功   0以外:エラー</returns>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer _
                                , ByRef PO_Struct As gtypSirHd _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_GetHdOnly As Boolean = False _
                                ) As Integer

        Const C_FUNCTION_NAME As String = "GetOneDenpyo"

        Dim WW_RetVal As Integer = -255

        Dim WW_DS As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            '検索条件に読み込みデータ№を設定
            With m_Joken
                ' Initialize clears earlier conditions; the equal From/To range then limits the
                ' read to one slip. This overwrites whatever a caller stored in the public
                ' m_Joken.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            'SQL文字列を作成
            Dim SqlstrRead As String
            SqlstrRead = MakeSqlRead(PI_GetHdOnly)

            'SQL発行
            WW_DS = New DataSet
            Select Case m_Com01.ExecuteAdapter(SqlstrRead, WW_DS, "")
                Case Com01Def.Com01Err.Ok
                    '処理続行
                Case Com01Def.Com01Err.Inv
                    ' Returns 15 with PO_ErrMsg left empty; the Finally block still disposes the
                    ' DataSet.
                    Return 15

                Case Else
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                    Exit Try
            End Select

            Dim WW_Tbl As DataTable = WW_DS.Tables(0)

            ' An empty result makes Rows(0) throw; the Catch turns that into -255 with the
            ' exception text.
            Dim WW_Row As DataRow = WW_Tbl.Rows(0)
            SetToStructHd(WW_Row, PO_Struct)

            If PI_GetHdOnly = False Then
                ' The loop starts at row 0, so the row that supplied the header also supplies the
                ' first body line.
                For index = 0 To WW_Tbl.Rows.Count - 1
                    WW_Row = WW_Tbl.Rows(index)
                    SetToStructBd(WW_Row, PO_Struct)
                Next
            End If

            WW_Tbl = Nothing

            WW_RetVal = 0

        Catch ex As Exception

            ' Frame 0 is the current method, so the message ends with this class's type name and
            ' the method name.
            Dim WW_sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & WW_sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & WW_sf.GetMethod().Name

        Finally
            Try
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RetVal

    End Function

    ''' <summary>
    ''' 仕入データを取得し、リストに追加する
    ''' </summary>
    ''' <param name="PO_DataList">データ格納用リスト</param>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypSirHd) _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_GetHdOnly As Boolean = False _
                                ) As Integer

        Const C_FUNCTION_NAME As String = "GetDenpyoLst"

        Dim WW_RetVal As Integer = -255

        Dim WW_DS As DataSet = Nothing

        Dim WW_StructHd As New gtypSirHd

        Try

            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared first so the list holds only this read's slips; on any failure after this
            ' point it is left empty.
            PO_DataList.Clear()

            'SQL文字列を作成
            Dim SqlstrRead As String
            ' m_Joken is not reset here, so the rows selected follow whatever conditions the
            ' caller set beforehand.
            SqlstrRead = MakeSqlRead(PI_GetHdOnly)

            'SQL発行
            WW_DS = New DataSet
            Select Case m_Com01.ExecuteAdapter(SqlstrRead, WW_DS, "")
                Case Com01Def.Com01Err.Ok
                    '処理続行
                Case Com01Def.Com01Err.Inv
                    Return 15

                Case Else
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                    Exit Try
            End Select

            Dim WW_Tbl As DataTable = WW_DS.Tables(0)

            Dim WW_Row As DataRow = WW_Tbl.Rows(0)
            SetToStructHd(WW_Row, WW_StructHd)

            For index = 0 To WW_Tbl.Rows.Count - 1

                ' A change of DATA_NO closes the current slip. For rows with DATA_NO 5, 5, 7: rows
                ' 0 and 1 add body lines to slip 5. Row 2 adds slip 5 to the list, reloads the
                ' header from row 2, then adds its body line. Rows of one slip must be adjacent,
                ' or the slip appears twice.
                If CInt(WW_Tbl.Rows(index)("DATA_NO")) <> WW_StructHd.DATA_NO Then
                    PO_DataList.Add(WW_StructHd)

                    WW_Row = WW_Tbl.Rows(index)
                    SetToStructHd(WW_Row, WW_StructHd)
                End If

                If PI_GetHdOnly = False Then
                    WW_Row = WW_Tbl.Rows(index)
                    SetToStructBd(WW_Row, WW_StructHd)
                End If
            Next

            ' The last slip is added after the loop because no following row triggers its
            ' addition.
            PO_DataList.Add(WW_StructHd)

            WW_Tbl = Nothing

            WW_RetVal = 0

        Catch ex As Exception

            Dim WW_sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & WW_sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & WW_sf.GetMethod().Name

        Finally
            Try
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return WW_RetVal

    End Function

End Class
