' Reads sales slips from the database into gtypUriHd records, one slip by number or a list of
' slips matching the search condition. Both read methods build SQL with MakeSqlRead, which works
' from the shared m_Joken condition, and run it through Com01.ExecuteAdapter. Each row is mapped
' with SetToStructHd for the header and SetToStructBd for the body lines. Results are reported as
' 0 for success, 15 for an Inv result from ExecuteAdapter, and -255 for any other failure, with
' text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class CLS_D11_Uri

#Region "メンバー,定数定義"

    Private Const C_CLASS_NAME As String = "CLS_D11_Uri"

    Private m_Com01 As Com01                    'DB処理クラス
    ''' <summary>
    ''' Public so callers can set the condition before GetDenpyoLst; GetOneDenpyo overwrites it with
    ''' its own slip number.
    ''' </summary>
    Public m_Joken As gtypSearch                '検索条件

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The Com01 instance is required; all reads go through it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D11_Uri初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub
#End Region

#Region "データを読み込み"
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypUriHd, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        Dim wRet As Com01Def.Com01Err
        Dim w_DS As DataSet = Nothing
        Dim wSql As String
        Dim w_Row As DataRow

        ' Stays -255 unless every step succeeds, so any early exit or exception reports failure.
        GetOneDenpyo = -255

        Try
            PO_ErrMsg = ""

            ' Narrows the condition to the single slip by making the from and to numbers equal.
            With m_Joken
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With
            wSql = MakeSqlRead(PI_GetHdOnly)

            w_DS = New DataSet
            wRet = m_Com01.ExecuteAdapter(wSql, w_DS, "")
            If wRet <> Com01Def.Com01Err.Ok Then
                If wRet = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            With w_DS.Tables(0)
                ' The header comes from the first row. An empty result throws here, and the Catch
                ' reports it with -255.
                w_Row = .Rows(0)

                Call SetToStructHd(w_Row, PO_Struct)
                ' Every row, including the first, adds one body line.
                If PI_GetHdOnly = False Then
                    For ii As Integer = 0 To .Rows.Count - 1
                        w_Row = .Rows(ii)
                        Call SetToStructBd(w_Row, PO_Struct)
                    Next ii
                End If
            End With

            GetOneDenpyo = 0

        Catch ex As Exception

            ' Frame 0 is this method, so the message names the class and the method.
            Dim st As New StackTrace()
            With st.GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If w_DS Is Nothing = False Then
                Try
                    w_DS.Dispose()
                    w_DS = Nothing
                Catch ex As Exception
                End Try
            End If

        End Try

    End Function

#End Region

#Region "取引データを読み込み(売上データをList化する)"
    ''' <summary>
    ''' The list is cleared first and filled from the current m_Joken, without resetting it.
    ''' </summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypUriHd), ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        Dim wRet As Com01Def.Com01Err
        Dim w_DS As DataSet = Nothing
        Dim wSql As String
        Dim w_Row As DataRow
        Dim w_Data As New gtypUriHd

        GetDenpyoLst = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                Exit Function
            End If
            PO_DataList.Clear()

            wSql = MakeSqlRead(PI_GetHdOnly)

            w_DS = New DataSet
            wRet = m_Com01.ExecuteAdapter(wSql, w_DS, "")
            If wRet <> Com01Def.Com01Err.Ok Then
                If wRet = Com01Def.Com01Err.Inv Then
                    Return 15
                Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            With w_DS.Tables(0)
                w_Row = .Rows(0)

                Call SetToStructHd(w_Row, w_Data)
                For ii As Integer = 0 To .Rows.Count - 1
                    ' Rows are grouped by consecutive DATA_NO. With rows 5, 5, 7, slip 5 gets two
                    ' body lines and is added when 7 appears, and slip 7 is then reloaded from
                    ' that row.
                    If CInt(.Rows(ii)("DATA_NO")) <> w_Data.DATA_NO Then
                        PO_DataList.Add(w_Data)
                        w_Row = .Rows(ii)
                        Call SetToStructHd(w_Row, w_Data)
                    End If
                    If PI_GetHdOnly = False Then
                        w_Row = .Rows(ii)
                        Call SetToStructBd(w_Row, w_Data)
                    End If
                Next ii
                ' Adds the last slip, which the loop never adds because no later DATA_NO change
                ' follows it.
                PO_DataList.Add(w_Data)
            End With

            GetDenpyoLst = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            With st.GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With

        Finally

            If w_DS Is Nothing = False Then
                Try
                    w_DS.Dispose()
                    w_DS = Nothing
                Catch ex As Exception
                End Try
            End If

        End Try

    End Function


#End Region


End Class
