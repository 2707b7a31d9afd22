' Resets one detail entry of the sales grid spd1_Main to its blank state. Each field's cell is
' found by adding that field's Dan offset from m_SpdInfo to the entry's first grid row and taking
' its Retu column, so one entry can cover several grid rows. Once every default is written, the
' cell states for the entry are applied again and, unless the caller turns it off, totals are
' recomputed. Any exception is caught and shown in a message box titled C_GAMEN_NAME instead of
' being passed to the caller.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports MiteRio.SpdComm2
Imports MiteRio.FK07
Imports MiteRio.FK01

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------
    ' 定数宣言
    '---------------------------------------------------------------------------

    '------------------------------------------------------------------------------'
    '   処理概要：売上明細クリア
    '   引数　　：PI_FirstRow  (IN) F.Spread行
    '   　　　　：PI_RefreshTotal (IN) (省略可能)合計算出を行うか(TRUE:行う(デフォルト値),FALSE:行わない)
    '------------------------------------------------------------------------------'
    Private Sub SpdInput_On_JLineNo_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Doubles as the error flag: it stays empty on success, and the Finally block shows a
        ' message only when the Catch block has filled it.
        Dim strSubName As String = ""

        Try
            With m_SpdInfo

                ' Every setter below targets the cell at row PI_FirstRow plus Fld(n).Dan and
                ' column Fld(n).Retu; for example, with PI_FirstRow 6 and a Dan of 1 the value
                ' lands on grid row 7. The same final False argument is passed on every call.
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0, False)                  '行番号
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, "", False)                     '科目名
                ' Reset to -1 rather than 0 because, per the field's own note, 0 already means
                ' debit and 1 credit, so -1 leaves neither side selected.
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, -1, False)                 '処理区分(0:借方,1:貸方)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0, False)                  '貸借区分	(0:未設定,1:貸借,2:対価)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, 0, False)                    '課税区分
                ' Unlike most fields, the code and short name are not blanked but filled from the
                ' m_Denku entry at m_nInitDenkuIdx, so a cleared entry shows that initial value;
                ' if that index is outside m_Denku, the exception ends the clearing here and is
                ' reported by the Catch block.
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, m_Denku(m_nInitDenkuIdx).DENKU_CD, False)  '科目コード
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)    '科目略名
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, 0, False)                  '連動した仕訳の行番号(厳密にはR行,D行ではない)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                ' The three warehouse cells are cleared only when gunyUSE_SOUKO is Ari; otherwise
                ' whatever they hold is left untouched.
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then '--------------------------------
                    Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)                 '倉庫コード
                    Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)                 '倉庫略名
                    Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "", False)               '在庫自動選択区分
                End If '------------------------------------------------------------------

                ' Cleared in every case, whatever the setting above.
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "", False)                     '行摘要コード
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, 0, False)                  '納品確定情報(0:未出荷,1:納品済,2:伝票発行済）
                ' The date setter is given an empty string to blank the year-month cell rather
                ' than writing a date value.
                Call SpdComm.SetCellValue_Date(Me.spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)                    '試験日（年月）
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, "", False)                   '16個目のダミー

                ' The computed pack size and quantity decimals are reset only when
                ' gunyUSE_IRISU_CASE is Ari, while the text pack-size and quantity cells at
                ' Fld(12) and Fld(13) just below are cleared in every case.
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then '--------------------------
                    Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0, False)              '入数（算出）
                    Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0, False)              '数量
                End If '------------------------------------------------------------------
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "", False)                   '入数
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, "", False)                   '数量
                ' Unit price goes to 0 and unit to empty, each through the setter that matches the
                ' cell's data type.
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0, False)                  '単価
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "", False)                   '単位
                ' The remaining fields are reset by data type: decimals and integers to 0, strings
                ' to empty, and the one Boolean cell at Fld(28) to False, giving a consistent
                ' zeroed entry.
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, 0, False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, "", False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0, False)
                Call SpdComm.SetCellValue_Boolean(Me.spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, False, False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, "", False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, "", False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, 0, False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0, False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, "", False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0, False)
                Call SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, "", False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0, False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0, False)
                Call SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, 0, False)
                Call SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0, False)

                ' Runs only after every value has been written, so the cell states for the entry
                ' are applied against the cleared contents rather than the old ones.
                Call SpdSetCellState_OneLine(PI_FirstRow)

                ' With the default True, RefreshTotal is called at once with the entry's first
                ' row; passing False leaves the totals for the caller to refresh.
                If PI_RefreshTotal Then
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' Frame 0 of a freshly built StackTrace is this method itself, so the message names
            ' this class and method rather than the deeper frame where the exception was raised.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Joins the exception text, the reflected type name and the method name with blank
            ' lines between them, giving the text shown in the message box.
            strSubName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' A non-empty string can only come from the Catch block, so a successful clear shows
            ' no dialog.
            If strSubName <> "" Then
                MessageBox.Show(strSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
