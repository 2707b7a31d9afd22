' Handles cell input for the rows of the spd1_Main spreadsheet in this partial form class, which
' inherits FRM_COM01_001. Every cell is addressed as row PI_FirstRow + m_SpdInfo.Fld(n).Dan and
' column Fld(n).Retu, so a record can span several sheet rows starting at PI_FirstRow. The methods
' form a cascade. A change to Fld(13) or Fld(14) recomputes Fld(15), which may trigger
' SpdInput_On_Sur. That method sets the split flag, recomputes Fld(16) and then recomputes the yen
' or foreign-currency amount. SpdInput_On_Jur starts the same amount step directly from Fld(16).
' All five methods catch their own exceptions and show them in a dialog instead of rethrowing.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "Declarations"
#Region "Variables Region"

#End Region
#End Region

#Region "Spreadの設定"
    ''' <summary>
    ''' 品名コードを全てクリアする
    ''' </summary>
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it; the Finally block uses this to decide
        ' whether to show a dialog.
        Dim strMsg As String = ""
        Try

            With Me.m_SpdInfo

                '品名(正式名)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")

                '品名(分類名)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")
                ' The cells Fld(7), Fld(8) and Fld(39) are cleared only when the warehouse option
                ' is enabled. Otherwise they keep their values.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    '倉庫
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                    '項目名称
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                    '入数ケース
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "")
                End If

                'ロットNo(固定の部分)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "")

                'ロットNo
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "")

                '消費期限
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "")

                '2023/06/09 容器記号
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "")

                '2022/09/05 入数ケースサブ機能使用分岐
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '入数
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0)
                    'ケース数
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0)
                End If
                '数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0)
                '単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, "")
                '換算数
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0)
                '2023/03/27 換算数単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "")
                '単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, 0)
                '2023/06/09 外貨単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                '内訳金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0)
                '2023/06/09 外貨内訳金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0)
                '杭番(元品コード)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")

                '更新フラグ
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, "")

                '測定Ｇ
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0)

                '対象数量（測定Ｇと連動）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, 0)

                'フレコン数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 0)

                'フレコン数量単位（測定Ｇと連動）
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, "")

                '2023/05/23 子番号追加
                '子番号
                SpdComm.SetCellValue_Integer(Me.spd1_Main, (PI_FirstRow + .Fld(45).Dan), .Fld(45).Retu, 0)

                '子番号行番号フラグ
                SpdComm.SetCellValue_String(Me.spd1_Main, (PI_FirstRow + .Fld(46).Dan), .Fld(46).Retu, "")

                '原料区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, 0)

                '連番
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, 0)

                '本体金額（消費税計算の為）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, 0)
                '税込テンプレ本体
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, 0)

                '税込テンプレ本体区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, 0)

            End With
            '状態セット
            SpdSetCellState_OneLine(PI_FirstRow)
            '合計を更新（最後に呼ばれたときにクロスチェック処理にて自動で行われるため）
            If PI_RefreshTotal Then
                ' When PI_RefreshTotal is False, no total is recomputed here. Callers that clear
                ' many rows can pass False and refresh once at the end.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            'システムエラー
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            ' GetFrame(0) is the frame of this method, so the dialog shows the exception text
            ' followed by this class and method name.
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     stack.GetMethod.ReflectedType.ToString() & vbCrLf &
                     stack.GetMethod.Name
        Finally
            ' The message box appears only after a caught exception. The exception is not
            ' rethrown, so the caller carries on as if the call had succeeded.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Normalises the lot number and expiry cells of one record from its fixed lot part, Fld(9).
    ''' </summary>
    Private Sub SpdInput_On_LotNo(ByVal PI_FirstRow As Integer)

        Dim strMsg As String = ""
        Try

            With Me.m_SpdInfo
                Dim strロット固定 As String
                Dim strロットNo As String
                Dim str消費期限 As String

                strロット固定 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                strロットNo = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                str消費期限 = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)

                ' A fixed part of only spaces counts as blank, so both the lot number and the
                ' expiry date are emptied. For example, " " → Trim → "".
                If strロット固定.Trim() = "" Then
                    strロットNo = ""
                    str消費期限 = ""
                ElseIf Not IsNumeric(strロットNo) Then
                    strロットNo = "(自動採番)"
                End If

                ' Both cells are written back on every path, including when nothing changed.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, strロットNo)
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, str消費期限)

            End With

        Catch ex As Exception
            'システムエラー
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     stack.GetMethod.ReflectedType.ToString() & vbCrLf &
                     stack.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ケース数
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SpdInput_On_IriSur_CaseSur(ByVal PI_FirstRow As Integer,
                                           Optional ByVal PI_RefreshTotal As Boolean = True,
                                           Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' Initialised to False so that the cascade to SpdInput_On_Sur runs only when the
        ' SetCellValue_Decimal call below sets it.
        Dim strMsg As String = ""
        Dim bCalcFl As Boolean = False

        Try
            Dim dec入数 As Decimal
            Dim decケース数 As Decimal
            Dim dec数量 As Decimal
            With Me.m_SpdInfo
                ' Fld(13) and Fld(14) are the two inputs AutoCalc_Sur uses to derive dec数量.
                dec入数 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)
                decケース数 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                '数量を自動計算
                AutoCalc_Sur(dec入数, decケース数, dec数量)
                ' The derived value goes into Fld(15). bCalcFl is passed as the last argument and
                ' is the only place it can change.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, dec数量, bCalcFl)

                ' If SpdInput_On_Sur fails, it shows its own dialog and returns normally, so this
                ' method does not report the error a second time. PI_RefreshGenZaiko is not
                ' consulted anywhere in this method.
                If bCalcFl Then
                    '数量・重量を変更した場合は、関連する項目を自動計算
                    SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)
                End If


            End With

        Catch ex As Exception
            'システムエラー
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     stack.GetMethod.ReflectedType.ToString() & vbCrLf &
                     stack.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 戻りの数量が入力された時に関連項目を自動算出
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim strMsg As String = ""

        Try
            Dim dec数量 As Decimal
            Dim decフレコン数量 As Decimal
            Dim dec単価 As Decimal
            Dim decキロ単価 As Decimal
            Dim dec本体金額 As Decimal
            Dim dec外貨キロ単価 As Decimal
            Dim dec数量_外貨 As Decimal
            Dim dec外貨内訳金額 As Decimal

            Dim str容器記号 As String
            Dim dec入数 As Decimal
            Dim int数量_内 As Integer
            Dim dec戻り数 As Decimal
            Dim str枝番 As String
            Dim str品名CD As String
            Dim int内外分割区分 As Integer

            Dim int更新フラグ_内 As FKDef.genmNyuukaFl
            Dim int更新フラグ_外 As FKDef.genmNyuukaFl


            With Me.m_SpdInfo


                '2024/0906 自動分割が更新されない
                int内外分割区分 = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)
                ' All inputs are read from the sheet before anything is written, so the
                ' calculations below use the values as they were on entry.
                str枝番 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)
                str品名CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                ' Fld(15) is read into dec本体金額 and Fld(49) into dec数量. These are the arguments
                ' later passed to AutoCalc_Jur and the amount routines.
                dec本体金額 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                dec数量 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu)
                decキロ単価 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)
                dec外貨キロ単価 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu)
                decフレコン数量 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                str容器記号 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                dec入数 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                int数量_内 = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu)
                ' Fld(56) holds the current update flag and is written back below only when the
                ' recomputed flag differs from it.
                int更新フラグ_外 = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu), FKDef.genmNyuukaFl)
                dec戻り数 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu)
                dec数量_外貨 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu)


                '2024/02/06 戻り数を加味するのは、外部バラのみ
                If int内外分割区分 <> 0 Then
                    ' Worked example with Fld(15)=8 and Fld(58)=2. If Fld(62)=10, then 8+2 >= 10
                    ' gives All. If Fld(62)=12, the result is Itibu. If Fld(62)=0, the result is
                    ' always All, whatever the other values are.
                    If (dec本体金額 + dec戻り数) >= dec数量_外貨 OrElse dec数量_外貨 = 0 Then
                        int更新フラグ_内 = FKDef.genmNyuukaFl.All
                    Else
                        int更新フラグ_内 = FKDef.genmNyuukaFl.Itibu
                    End If

                    ' The write is skipped when the flag is unchanged, which avoids a needless
                    ' cell update.
                    If int更新フラグ_内 <> int更新フラグ_外 Then
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, CInt(int更新フラグ_内))
                    End If
                End If

                '重量の自動計算
                AutoCalc_Jur(dec数量, dec本体金額, decフレコン数量)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, decフレコン数量)

                ' This is a case-sensitive exact match on "JPY". Any other code, including an
                ' empty one, takes the foreign-currency branch.
                If (Me.m_Target.TUKA_CD = "JPY") Then
                    '日本円（キロ単価・内訳金額有効）
                    AutoCalc_Kin(decフレコン数量, str容器記号, dec本体金額, decキロ単価, m_Sirsk.KNG_HSU_FL, dec単価)
                    ' The yen result from AutoCalc_Kin is stored in Fld(23). SpdInput_On_Kin is
                    ' then called with False, and the total is refreshed by this method afterwards
                    ' when PI_RefreshTotal is set.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, dec単価)
                    SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    '外国通貨（キロ単価・内訳金額有効）
                    AutoCalc_GaiKin(decフレコン数量, str容器記号, dec本体金額, dec外貨キロ単価, m_Sirsk.KNG_HSU_FL,
                                    m_Target.GAI_KIN_KETA, dec外貨内訳金額)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, dec外貨内訳金額)
                    SpdInput_On_GaiKin(PI_FirstRow, False)
                End If

                ' This runs after the amount step, so the total includes the amounts just written.
                If PI_RefreshTotal Then
                    '合計を更新（最後に呼ばれたときにクロスチェック処理にて自動で行われるため）
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            'システムエラー
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            ' The message is built the same way as in the other handlers: the exception text, then
            ' this method's class and name.
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     stack.GetMethod.ReflectedType.ToString() & vbCrLf &
                     stack.GetMethod.Name
        Finally
            ' The error is only displayed. Cells already written before the failure keep their new
            ' values.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 重量が入力された時に関連項目を自動算出
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Unlike SpdInput_On_Sur, this method neither recomputes Fld(16) nor touches the update
        ' flag. It uses Fld(16) as entered and goes straight to the amount calculation.
        Dim strMsg As String = ""

        Try
            Dim dec本体金額 As Decimal
            Dim dec数量 As Decimal
            Dim decフレコン数量 As Decimal
            Dim dec入数 As Decimal
            Dim dec単価 As Decimal
            Dim decキロ単価 As Decimal
            Dim dec外貨キロ単価 As Decimal
            Dim dec外貨内訳金額 As Decimal
            Dim str枝番 As String
            Dim str品名CD As String
            Dim str容器記号 As String

            With Me.m_SpdInfo
                ' Only Fld(15), Fld(12), Fld(22), Fld(19) and Fld(16) feed the calculations below.
                str枝番 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)
                str品名CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                dec本体金額 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                str容器記号 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                dec入数 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                dec数量 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu)
                decキロ単価 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)
                dec外貨キロ単価 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu)
                decフレコン数量 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)


                ' Each branch mirrors the one in SpdInput_On_Sur, so a change to the currency
                ' handling must be made in both methods.
                If (Me.m_Target.TUKA_CD = "JPY") Then
                    '日本円（キロ単価・内訳金額有効）
                    AutoCalc_Kin(decフレコン数量, str容器記号, dec本体金額, decキロ単価, m_Sirsk.KNG_HSU_FL, dec単価)
                    ' The yen result is written to Fld(23) before SpdInput_On_Kin runs, so that
                    ' method sees the new value.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, dec単価)
                    SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    '外国通貨（キロ単価・内訳金額有効）
                    AutoCalc_GaiKin(decフレコン数量, str容器記号, dec本体金額, dec外貨キロ単価, m_Sirsk.KNG_HSU_FL,
                                    m_Target.GAI_KIN_KETA, dec外貨内訳金額)
                    ' The foreign amount is written to Fld(20) before SpdInput_On_GaiKin runs, so
                    ' that method sees the new value.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, dec外貨内訳金額)
                    SpdInput_On_GaiKin(PI_FirstRow, False)
                End If

                ' With False, the caller takes over the job of refreshing the total.
                If PI_RefreshTotal Then
                    '合計を更新（最後に呼ばれたときにクロスチェック処理にて自動で行われるため）
                    RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            'システムエラー
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     stack.GetMethod.ReflectedType.ToString() & vbCrLf &
                     stack.GetMethod.Name
        Finally
            ' A dialog is shown only when the Catch block has set the message.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
