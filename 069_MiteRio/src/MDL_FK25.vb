' Looks up currency master data and monthly exchange rates for the current company code gstrKaiCd
' through gcnnMain. FK25_SetTukaLst loads the company's M65_TUKA rows into a caller's list in code
' order, can also fill a combo box with the codes, and reports where JPY sits. FK25_GetTukaIdx
' maps a code back to its position in that list. FK25_GetRate reads one rate from M66_RATE by
' currency and year-month and treats JPY as 1. The list loader hands back status codes and an
' error string, while the rate reader shows its own message box and falls back to 0.
Option Explicit On 
Option Strict On

Imports MiteRio.SubMain
Imports MiteRio.FK01
Imports MiteRio.MDL_FK25
Imports MiteRio.CmnFkRead
Imports MiteRio.CmnFkCalc
Imports MiteRio.RegDateTime
Imports System.Text

Module MDL_FK25
    '-------------------------------------------------------------------------------
    '通貨＆レート情報取得
    '-------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '共通宣言 *************************************************************************
    '------------------------------------------------------------------------------------
    Private Const C_MSGBOX_TITLE As String = "通貨＆レート情報取得"

    '----------------------------------------------------------------
    '通貨マスタ構造体
    '----------------------------------------------------------------
    Public Structure gtypFK25Tuka
        ''' <summary>
        ''' Filled from one M65_TUKA row by FK25_SetTukaLst, with the three string columns trimmed.
        ''' </summary>
        Dim TUKA_CD As String       '通貨コード
        Dim TUKA_NM As String       '通貨名
        Dim TUKA_KIGO As String     '通貨記号
        Dim TANKA_KETA As Integer   '単価小数点桁数
        Dim KIN_KETA As Integer     '金額小数点桁数
        '------------------------------------------------------------------------------------
        '機能：変数初期化
        '------------------------------------------------------------------------------------
        Public Sub Initialize()
            TUKA_CD = ""
            TUKA_NM = ""
            TUKA_KIGO = ""
            TANKA_KETA = 0
            KIN_KETA = 0
        End Sub
    End Structure

    '機能:通貨リストの読み込み用関数
    '引数:PO_TukaLst(OUT):読み込み結果（gtypFK25TukaのList)※キー項目なし。
    '    :PO_IdxOfJpy(OUT):円の位置（ない場合は-1）
    '    :PO_ErrMsg(OUT):エラーメッセージ
    '      (INP/OUT):PO_CboBox     :リスト項目の設定先 ※Nothingの場合は設定しない
    '戻り値:0:正常終了 15:データなし -255:異常終了
    '説明:
    '----------------------------------------------------------------
    Public Function FK25_SetTukaLst(ByRef PO_TukaLst As List(Of gtypFK25Tuka), _
            ByRef PO_IdxOfJpy As Integer, _
            ByRef PO_ErrMsg As String, _
            ByRef PO_CboBox As Ctl_GcColorCombo) As Integer
        '----------------------------------------------------------------
        FK25_SetTukaLst = -255

        Dim objSQL As StringBuilder = New StringBuilder()
        Dim objDsFK25 As DataSet = Nothing
        ' sysTmpTuka is a structure, so each Add stores a copy, and reusing this one variable
        ' across the loop leaves rows already in the list unchanged.
        Dim sysTmpTuka As gtypFK25Tuka: sysTmpTuka = New gtypFK25Tuka
        Dim intRtn As Com01Def.Com01Err
        Try
            ' The outputs are reset first, so any failure leaves the JPY index at -1.
            PO_IdxOfJpy = -1
            PO_ErrMsg = ""
            'クリア
            PO_TukaLst.Clear()
            ' The list is cleared without a Nothing check, so a Nothing list throws into the Catch
            ' and returns -255; the combo is optional and is cleared only when one is given.
            If PO_CboBox IsNot Nothing Then PO_CboBox.Items.Clear()

            'SQL
            objSQL.Length = 0
            objSQL.AppendLine("SELECT M65.* FROM M65_TUKA AS M65 ")
            ' The company code is embedded as a quoted literal with each single quote doubled, so
            ' O'K becomes O''K and cannot end the literal early.
            objSQL.AppendLine("WHERE M65.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' Rows come sorted by TUKA_CD, which fixes the order of both the list and the combo
            ' items.
            objSQL.AppendLine("ORDER BY M65.TUKA_CD ")


            'SQL実行
            objDsFK25 = New DataSet()
            intRtn = gcnnMain.ExecuteAdapter(objSQL.ToString, objDsFK25, "")
            If Not intRtn = 0 Then
                ' Com01Err.Inv counts as no data and returns 15 with an empty message; any other
                ' nonzero result returns -255 with a read-failure message.
                If intRtn = Com01Def.Com01Err.Inv Then
                    'データが存在しない
                    FK25_SetTukaLst = 15
                    Exit Try
                Else
                    '異常終了
                    PO_ErrMsg = "通貨マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If
            '取得できた場合
            For intR As Integer = 0 To objDsFK25.Tables(0).Rows.Count - 1
                Dim objRow As DataRow = objDsFK25.Tables(0).Rows(intR)
                sysTmpTuka.Initialize()
                ' A DBNull or unconvertible column throws here, ending the loop with -255 and
                ' leaving the rows added so far in the list.
                sysTmpTuka.TUKA_CD = CStr(objRow.Item("TUKA_CD")).Trim
                sysTmpTuka.TUKA_NM = CStr(objRow.Item("TUKA_NM")).Trim
                sysTmpTuka.TUKA_KIGO = CStr(objRow.Item("TUKA_KIGO")).Trim
                sysTmpTuka.TANKA_KETA = CInt(objRow.Item("TANKA_KETA"))
                sysTmpTuka.KIN_KETA = CInt(objRow.Item("KIN_KETA"))
                PO_TukaLst.Add(sysTmpTuka)

                '画面のコンボボックスに追加
                If PO_CboBox IsNot Nothing Then
                    ' The currency code serves as both the shown text and the value of the combo
                    ' item.
                    PO_CboBox.AddList(sysTmpTuka.TUKA_CD, sysTmpTuka.TUKA_CD)
                End If

                '円項目
                If sysTmpTuka.TUKA_CD.Trim = "JPY" Then
                    ' The index is taken from the list count just after Add, so rows AUD, EUR, JPY
                    ' give 2; a later JPY row would overwrite it.
                    PO_IdxOfJpy = PO_TukaLst.Count - 1
                End If
            Next

            If PO_CboBox IsNot Nothing Then
                ' -1 leaves the refilled combo with no currency selected.
                PO_CboBox.SelectedIndex = -1
            End If

            FK25_SetTukaLst = 0

            '終了
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
            Exit Try
        Finally
            Try
                If objDsFK25 IsNot Nothing Then
                    objDsFK25.Dispose()
                    objDsFK25 = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '機能：通貨コードから通貨リスト内の参照インデックスを取得する
    '引数:PI_TukaLst (INP):gtypFK25TukaのList
    '    :PI_TukaCd (INP):通貨コード
    '戻り値:通貨インデックス（ない場合 = -1)
    Public Function FK25_GetTukaIdx(ByRef PI_TukaLst As List(Of gtypFK25Tuka), _
            ByVal PI_TukaCd As String) As Integer
        '----------------------------------------------------------------
        '
        FK25_GetTukaIdx = -1
        ' A linear search that trims both sides and stops at the first match; for example, " JPY "
        ' against AUD, JPY gives 1, and no match leaves -1. There is no Try, so a Nothing list or
        ' code throws to the caller.
        For intR As Integer = 0 To PI_TukaLst.Count - 1
            If PI_TukaLst(intR).TUKA_CD.Trim = PI_TukaCd.Trim Then
                FK25_GetTukaIdx = intR
                Exit For
            End If
        Next

    End Function

    '----------------------------------------------------------------
    '機能：通貨コードと伝票日付からレートを求める
    '----------------------------------------------------------------
    Public Function FK25_GetRate( _
            ByVal PI_TukaCd As String, _
            ByVal PI_DenYmd As String) As Decimal

        '----------------------------------------------------------------
        FK25_GetRate = 0

        Dim strErrMsg As String = "" 'エラーメッセージ   

        Dim intRtn As Com01Def.Com01Err
        Dim objSQL As StringBuilder = New StringBuilder()
        Dim objDs As DataSet = Nothing

        Try
            ' JPY returns 1 without a query, even when the date is blank.
            If PI_TukaCd.Trim = "JPY" Then
                FK25_GetRate = 1
                Exit Try
            End If

            ' A blank date returns 0, the same value used for a missing rate and for a failure, so
            ' callers cannot tell these cases apart from the result.
            If PI_DenYmd.Trim = "" Then
                FK25_GetRate = 0
                Exit Try
            End If

            objSQL.Length = 0
            objSQL.AppendLine("SELECT M66.RATE ")
            objSQL.AppendLine("FROM M66_RATE AS M66 ")
            objSQL.AppendLine("WHERE ")
            objSQL.AppendLine(" M66.TUKA_CD = '" & Replace(PI_TukaCd.Trim, "'", "''") & "' AND ")
            ' Only the first six characters of the date are matched against YM, so a yyyyMMdd
            ' string selects the row for its year and month.
            objSQL.AppendLine(" M66.YM = '" & Replace(Left(PI_DenYmd, 6), "'", "''") & "' AND ")
            objSQL.AppendLine(" M66.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            'SQL実行
            objDs = New DataSet
            intRtn = gcnnMain.ExecuteAdapter(objSQL.ToString, objDs, "")
            If Not intRtn = 0 Then
                ' Inv (no data) returns 0 without a message; other failures return 0 and show a
                ' message box from Finally.
                If intRtn = Com01Def.Com01Err.Inv Then
                    'データが存在しない
                    FK25_GetRate = 0
                    Exit Try
                Else
                    '異常終了
                    strErrMsg = "通貨マスタ、月別レートマスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            '取得できた場合
            FK25_GetRate = CDec(objDs.Tables(0).Rows(0).Item("RATE"))

            Exit Try
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                      sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                                      sf.GetMethod().Name
            Exit Try
        Finally
            Try
                If objDs IsNot Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Unlike FK25_SetTukaLst, which passes errors back through PO_ErrMsg, this method
            ' shows them itself and still returns 0.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

End Module
