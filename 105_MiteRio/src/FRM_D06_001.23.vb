' Two private helpers for the form, each reporting problems through a message box raised in its
' Finally block. ShowSansyoForMitNo turns a list of estimate headers into rows for a
' selection-reference grid, shows it through FK05.ShowSansyo and passes back the chosen index.
' GetTokskStruct fills the shared fields m_Toksk (the customer) and m_Seqsk (the billing party)
' from lookups on m_clsToksk, so callers should read those fields only after it returns 0.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Collections.Generic

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    '   ローカル定数定義
    '----------------------------------------------------------------------
    ''----------------------------------------------------------------------
    ''   ローカル変数定義
    ''----------------------------------------------------------------------

    ''' <summary>
    ''' 見積データNo の選択サンショウを表示する
    ''' </summary>
    ''' <param name="PI_DataLst">[IN]検索結果の見積データNoMST</param>
    ''' <param name="PO_SelIdx">[OUT]検索結果の選択インデックス</param>
    ''' <returns>0=選択あり, -255=それ以外</returns>
    ''' <remarks></remarks>
    Private Function ShowSansyoForMitNo(ByVal PI_DataLst As List(Of CLS_D01_Mit.gtypMitHd), ByRef PO_SelIdx As Integer) As Integer
        '----------------------------------------------------------------------
        '   初期処理
        '----------------------------------------------------------------------
        ' 戻り値
        ShowSansyoForMitNo = -255
        ' エラーメッセージ
        Dim ErrorMessage As String = ""
        '----------------------------------------------------------------------
        '   初期処理
        '----------------------------------------------------------------------
        Try
            '----------------------------------------------------------------------
            'サンショウの条件設定
            '----------------------------------------------------------------------
            Dim SANSYO_DATA As FK05.gtypFK05ColStyles
            SANSYO_DATA = New FK05.gtypFK05ColStyles
            Dim SANSYO_list As List(Of FK05.gtypFK05Data)
            SANSYO_list = New List(Of FK05.gtypFK05Data)
            Dim SANSYO_Row As FK05.gtypFK05Data
            SANSYO_Row = New FK05.gtypFK05Data
            '初期処理
            PO_SelIdx = 0
            '見出し初期化
            SANSYO_DATA.Initialize()
            ' Three columns are marked as frozen; with this column order they would be the data
            ' number, estimate number and date columns.
            SANSYO_DATA.FrozenColCnt = 3 '固定列数設定

            With SANSYO_DATA.Col_0
                .Title = "見積データNo"
                .HAlign = CellHorizontalAlignment.Right
                ' Column 0 carries MDATA_NO, the key a caller can map the selected index back to,
                ' yet it is given zero width while the other columns have real widths.
                .Width = 0
                .Visible = True
            End With
            With SANSYO_DATA.Col_1
                .Title = "見積No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With SANSYO_DATA.Col_2
                .Title = "見積日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With SANSYO_DATA.Col_3
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With SANSYO_DATA.Col_4
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With SANSYO_DATA.Col_5
                .Title = "得意先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With SANSYO_DATA.Col_6
                .Title = "納入先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With SANSYO_DATA.Col_7
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            ' An empty PI_DataLst leaves the list empty, but ShowSansyo is still called with no
            ' rows; a Nothing list throws at Count and is reported by the Catch.
            With SANSYO_list
                ' 初期化
                .Clear()
                Dim i As Integer
                For i = 0 To PI_DataLst.Count - 1
                    ' One row object is reused for every item, so it is re-initialized each pass
                    ' to clear the previous item's fields, Fld_3 in particular.
                    SANSYO_Row.Initialize()
                    SANSYO_Row.Fld_0 = CStr(PI_DataLst.Item(i).MDATA_NO)
                    SANSYO_Row.Fld_1 = PI_DataLst.Item(i).MIT_NO
                    SANSYO_Row.Fld_2 = PI_DataLst.Item(i).DEN_YMD
                    ' Only an exactly eight-character date is reformatted with slashes (YYYYMMDD
                    ' to slash form); any other length is shown as stored, and a Nothing value
                    ' throws here and is reported by the Catch.
                    If SANSYO_Row.Fld_2.Length = 8 Then
                        SANSYO_Row.Fld_2 = Com06.ToYMDFormat(SANSYO_Row.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' Only three states get a label; any other state leaves Fld_3 as Initialize
                    ' set it.
                    Select Case PI_DataLst.Item(i).MIT_STATE
                        Case FKDef.genmMitState.Mitumori
                            SANSYO_Row.Fld_3 = "見積"
                        Case FKDef.genmMitState.KariMitumori
                            SANSYO_Row.Fld_3 = "仮見積"
                        Case FKDef.genmMitState.Sittyu
                            SANSYO_Row.Fld_3 = "失注"
                        Case Else
                            ' 何もしない
                    End Select
                    SANSYO_Row.Fld_4 = PI_DataLst.Item(i).KENMEI
                    SANSYO_Row.Fld_5 = PI_DataLst.Item(i).TOKSK_NM1
                    SANSYO_Row.Fld_6 = PI_DataLst.Item(i).NOUNYU_NM1
                    SANSYO_Row.Fld_7 = PI_DataLst.Item(i).TAN_RM
                    .Add(SANSYO_Row)
                Next
            End With

            '処理結果を取得
            If FK05.ShowSansyo(Me, "見積No", SANSYO_DATA, SANSYO_list, PO_SelIdx) = 0 Then
                ' 処理終了
                ShowSansyoForMitNo = 0
                ' Only a 0 result from ShowSansyo gives 0; any other result falls through and
                ' keeps -255. PO_SelIdx was reset to 0 before the call and is handed to ShowSansyo
                ' by reference.
                Exit Function
            End If
        Catch EX As Exception
            ' Frame 0 is this method, so the message names the class and the method where the
            ' error happened.
            Dim stactTrace As StackFrame = New StackTrace().GetFrame(0)
            ErrorMessage = EX.Message & vbCrLf & vbCrLf & stactTrace.GetMethod().ReflectedType.ToString & vbCrLf & stactTrace.GetMethod().Name
        Finally
            ' エラーメッセージが存在する場合
            If ErrorMessage <> "" Then
                ' エラーメッセージ出力
                MessageBox.Show(ErrorMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 請求先Struct を取得する
    ''' </summary>
    ''' <param name="PI_TokskCd">[IN]得意先コード</param>
    ''' <param name="PI_SeqskCd">[IN]請求先コード</param>
    ''' <returns>0=取得, 15=無し, -255=エラー</returns>
    ''' <remarks></remarks>
    Private Function GetTokskStruct(ByVal PI_TokskCd As String _
                                    , ByVal PI_SeqskCd As String _
                                    , Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn _
                                    ) As Integer
        ' 戻り値
        GetTokskStruct = -255
        ' エラーメッセージ
        Dim ErrorMessage As String = ""
        ' Holds each GetOneToksk result: 0 means found and 15 means no data.
        Dim ret As Integer
        '----------------------------------------------------------------------
        '   初期処理
        '----------------------------------------------------------------------
        Try
            ' Both structures are reset first, so an early exit leaves them initialized rather
            ' than holding an earlier customer.
            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)

            ' 得意先情報
            ret = m_clsToksk.GetOneToksk(PI_TokskCd, ErrorMessage, PI_FindSiyoKbn)
            ' A 15 from the customer lookup returns 15; any other failure returns -255. In both
            ' cases any text GetOneToksk wrote to ErrorMessage is shown by the Finally, which also
            ' runs on Exit Function.
            If ret = 0 Then
                m_Toksk = m_clsToksk.myData
            Else
                If ret = 15 Then
                    ' データ無し
                    GetTokskStruct = 15
                End If
                Exit Function
            End If

            ' 請求先情報（請求先情報が無い場合がある）
            If PI_SeqskCd.Trim = "" Then
                '請求先が空
                m_Seqsk = m_clsToksk.OyaData
            Else
                ' The billing party is resolved in this order. A blank code takes OyaData from the
                ' customer lookup, a code equal to the customer code reuses m_Toksk, a code equal
                ' to the customer's SEQSK_CD takes OyaData, and anything else needs a second
                ' lookup. For example, with customer A01 whose SEQSK_CD is B01, an input of B01
                ' takes OyaData with no new query.
                If PI_SeqskCd.Trim = PI_TokskCd.Trim Then
                    ' 請求先＝入力されたとくいさき
                    m_Seqsk = m_Toksk
                Else
                    ' A Nothing SEQSK_CD would throw on Trim and end in the Catch with -255.
                    If PI_SeqskCd.Trim = m_Toksk.SEQSK_CD.Trim Then
                        ' 請求先＝請求先コード
                        m_Seqsk = m_clsToksk.OyaData
                    Else
                        ' 請求先情報, 請求先を検索（必ず検索する）
                        ret = m_clsToksk.GetOneToksk(PI_SeqskCd, ErrorMessage, MstDef.defFindSiyoKbn.All)
                        ' This lookup uses All regardless of PI_FindSiyoKbn, and it overwrites
                        ' m_clsToksk.myData with the billing record. m_Toksk is unaffected because
                        ' it was copied earlier.
                        If ret = 0 Then
                            m_Seqsk = m_clsToksk.myData
                        Else
                            ' Unlike the customer lookup, a missing billing record returns -255,
                            ' not 15, and shows a system-error message saying the master data was
                            ' deleted.
                            If ret = 15 Then
                                ' データ無し, 必ず検索するので、ここで、データが無い場合、システムエラーとする
                                ErrorMessage = "システムエラーです。" & vbCrLf & _
                                               "処理対象の受注データの請求先のマスタのデータが削除されています。"
                            End If
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' 処理結果を取得
            '正常終了
            GetTokskStruct = 0
            ' Success still passes through the Finally, so any text left in ErrorMessage would be
            ' shown even with a 0 result.
            Exit Function
        Catch EX As Exception
            ' As above, the message gets this method's class and name appended.
            Dim stactTrace As StackFrame = New StackTrace().GetFrame(0)
            ErrorMessage = EX.Message & vbCrLf & vbCrLf & stactTrace.GetMethod().ReflectedType.ToString & vbCrLf & stactTrace.GetMethod().Name
        Finally
            ' エラーメッセージが存在する場合
            If ErrorMessage <> "" Then
                ' エラーメッセージ出力
                MessageBox.Show(ErrorMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


End Class
