' Rounds Decimal values to a number of decimal places or significant digits, and splits an amount
' into tax and the amount without tax. COM07_RoundDecimal and COM07_MarumeEx print the absolute
' value with 30 fractional digits. They read the digit after the cut as text, rebuild the kept
' part from the string and then put the sign back. COM07_MarumeEx calls itself to turn a
' significant-digit request into a decimal-place request. COM07_CalcZeiOff rounds the tax to whole
' units through COM07_RoundDecimal. An out-of-range digit count shows a message box and returns 0.
Option Strict On
Option Explicit On

Imports System.Math

Module Com07

    '================================================
    ' 物件名：Com07.VB
    '論理名：共通モジュール（四捨五入）
    '
    ' 機能：四捨五入を行う関数群
    '
    ' 備考：
    '
    '================================================


    Private Const C_MODULE_NAME As String = "MDL_COM07"

    '================================================================
    '機能  : 数値の丸め処理関数
    '
    '
    '備考  : 
    '================================================================
    Public Enum Com07_RoundKbn As Integer
        Down = 0    '切り捨て
        Up = 1      '切り上げ
        UpDown = 2  '四捨五入
        ''' <summary>
        ''' COM07_RoundDecimal runs UpTwoStage and UpDown_2dan as Up and UpDown. When its last
        ''' argument is True, it first adds a rounding one place deeper.
        ''' </summary>
        UpTwoStage = 11
        UpDown_2dan = 12
    End Enum
    ''' <summary>
    ''' Tells COM07_CalcZeiOff whether PI_Kin already includes the tax (Inside) or the tax is added
    ''' on top (Soto).
    ''' </summary>
    Public Enum TaxDirection As Integer
        Inside = 0  '内税
        Soto = 1    '外税
    End Enum


    ''' <summary>
    ''' Returns the rounded value boxed as a Decimal. It returns the Integer 0 when PI_Place is
    ''' outside 0 to 12 or an exception occurs; COM07_CalcZeiOff converts the result with CDec.
    ''' </summary>
    Public Function COM07_RoundDecimal(PI_Num As Decimal, PI_Place As Integer, PI_Kbn As Com07_RoundKbn, Optional PI_IsYuko2danMarume As Boolean = False) As Object
        Const C_MODULE As String = "COM07_RoundDecimal"

        Dim W_Num As Decimal
        Dim W_one As String
        Dim W_Sign As Integer
        Dim W_StrNum As String
        Dim W_Seisu_Keta As Integer
        Dim W_Syosu_Keta As Integer
        Dim W_Msg As String = ""

        Dim W_RtnNum As Object = 0

        Try
            W_Num = 0

            ' The GoTo jumps to the label inside the Try, so the Finally block shows the message
            ' and the initial 0 is returned.
            If PI_Place < 0 Or PI_Place > 12 Then
                W_Msg = "丸め桁数の指定が不正です"
                GoTo exit_Com07_RoundDecimal
            End If

            Select Case PI_Kbn
                Case Com07_RoundKbn.UpTwoStage
                    PI_Kbn = Com07_RoundKbn.Up
                    ' The first stage reuses this function on the value scaled by ten, which is one
                    ' place deeper, and PI_Kbn is already the plain method by then, so the second
                    ' stage is ordinary rounding.
                    If PI_IsYuko2danMarume Then
                        PI_Num = CDec(COM07_RoundDecimal(PI_Num * 10, PI_Place, PI_Kbn)) / 10
                    End If
                ' With the flag set, 1.45 at 0 places first becomes 14.5, which rounds to 15 and
                ' divides back to 1.5, then rounds to 2. Without the flag the same call gives 1.
                Case Com07_RoundKbn.UpDown_2dan
                    PI_Kbn = Com07_RoundKbn.UpDown
                    If PI_IsYuko2danMarume Then
                        PI_Num = CDec(COM07_RoundDecimal(PI_Num * 10, PI_Place, PI_Kbn)) / 10
                    End If
            End Select

            ' The sign is removed here and put back at the end, so Down moves toward zero and Up
            ' moves away from it: -2.341 at 2 places gives -2.34 with Down and -2.35 with Up.
            W_Sign = Math.Sign(PI_Num)
            W_Num = Abs(PI_Num)

            ' F30 writes exactly 30 fractional digits, so with at most 12 places the cut always
            ' falls inside the digits.
            W_StrNum = W_Num.ToString("F30")
            W_Syosu_Keta = InStrRev(W_StrNum, ".")

            ' W_Seisu_Keta becomes the number of integer characters and W_Syosu_Keta the number of
            ' fractional digits; for 2.345 they are 1 and 30.
            If W_Syosu_Keta > 0 Then
                W_Seisu_Keta = W_Syosu_Keta - 1
                W_Syosu_Keta = Len(W_StrNum) - W_Syosu_Keta
            Else
                W_Seisu_Keta = Len(W_StrNum)
                W_Syosu_Keta = 0
            End If

            If W_Syosu_Keta > PI_Place Then
                ' W_one is the first dropped digit: for 2.345 at 2 places it is character 1 + 2 +
                ' 2 = 5, the digit 5.
                W_one = Mid(W_StrNum, W_Seisu_Keta + PI_Place + 2, 1)
            Else
                W_one = "0"
            End If

            Select Case PI_Kbn
                Case Com07_RoundKbn.UpDown
                    '四捨五入
                    Select Case W_one
                        ' Left keeps the integer part, the point and PI_Place digits, which
                        ' truncates. A first dropped digit from 5 to 9 adds one unit of the last
                        ' place, so 2.345 at 2 places gives 2.34 + 0.01 = 2.35.
                        Case "0" To "4"
                            W_Num = CDec(Left(W_StrNum, W_Seisu_Keta + PI_Place + 1))
                        Case Else
                            W_Num = CDec(Left(W_StrNum, W_Seisu_Keta + PI_Place + 1)) + CDec(10 ^ (-1 * PI_Place))
                    End Select
                Case Com07_RoundKbn.Up
                    ' Up adds one unit of the last place whenever the first dropped digit is not
                    ' 0.
                    If W_one = "0" Then
                        W_Num = CDec(Left(W_StrNum, W_Seisu_Keta + PI_Place + 1))
                    Else
                        W_Num = CDec(Left(W_StrNum, W_Seisu_Keta + PI_Place + 1)) + CDec(10 ^ (-1 * PI_Place))
                    End If
                Case Com07_RoundKbn.Down
                    W_Num = CDec(Left(W_StrNum, W_Seisu_Keta + PI_Place + 1))
            End Select

            W_Num = W_Sign * W_Num
            W_RtnNum = W_Num

exit_Com07_RoundDecimal:

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            W_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally

            If W_Msg <> "" Then
                MessageBox.Show(W_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Every path reaches this line, the error paths included, because the Catch only records
        ' the message.
        Return W_RtnNum
    End Function

    '================================================================
    '機能  : 数値の丸め処理関数
    '
    '
    '備考  : 
    '================================================================
    Public Function COM07_MarumeEx(PI_Num As Decimal, PI_Keta As Integer, Optional PI_Yuko As Boolean = False) As Object
        ' With PI_Yuko False, PI_Keta counts decimal places (0 to 12). The first dropped digit
        ' rounds half up, except an exact half, which goes to even. With PI_Yuko True, PI_Keta
        ' counts significant digits (1 to 12) and is turned into a place count for a recursive
        ' call.
        Const C_MODULE As String = "COM07_MarumeEx"

        Dim W_Num As Decimal
        Dim WS_Num As Decimal
        Dim W_Sign As Integer
        Dim W_StrNum As String
        Dim W_Seisu_Keta As Integer
        Dim W_Syosu_Keta As Integer
        Dim W_StrSeisu As String
        Dim W_StrSyosu As String
        Dim W_Msg As String = ""

        Dim W_RtnNum As Object = 0

        Try
            W_Num = 0

            If PI_Yuko = True Then
                If PI_Keta < 1 Or PI_Keta > 12 Then
                    W_Msg = "丸め桁数の指定が不正です"
                    GoTo exit_Com07_Marume
                End If
            Else
                If PI_Keta < 0 Or PI_Keta > 12 Then
                    W_Msg = "丸め桁数の指定が不正です"
                    GoTo exit_Com07_Marume
                End If
            End If

            W_Sign = Math.Sign(PI_Num)
            WS_Num = Abs(PI_Num)

            W_StrNum = WS_Num.ToString("F30")
            W_Syosu_Keta = InStrRev(W_StrNum, ".")

            '" ."の位置で小数点以下・小数点以上を仕分け
            If W_Syosu_Keta > 0 Then
                W_Seisu_Keta = W_Syosu_Keta - 1
                W_Syosu_Keta = Len(W_StrNum) - W_Syosu_Keta
            Else
                W_Seisu_Keta = Len(W_StrNum)
                W_Syosu_Keta = 0
            End If
            ' W_StrSeisu and W_StrSyosu hold the digits before and after the point of the absolute
            ' value.
            W_StrSeisu = Left(W_StrNum, W_Seisu_Keta)
            W_StrSyosu = Right(W_StrNum, W_Syosu_Keta)

            If W_Seisu_Keta = 1 And Left(W_StrNum, 1) = "0" Then
                W_Seisu_Keta = 0        '小数点の前が0の場合、丸め処理で書式設定を行うとエラーになる為
            End If

            If PI_Yuko = True Then    '有効桁数の場合は、PI_Numの有効桁数を計算して再度COM07_MareumEXを呼び出す事。
                Dim W_Keta As Integer
                ' When the integer digits use up PI_Keta or more, the value is rounded to a whole
                ' number: 123.6 at 3 significant digits gives W_Keta = 0 and returns 124.
                W_Keta = PI_Keta - W_Seisu_Keta
                If W_Keta < 0 Then
                    W_RtnNum = COM07_MarumeEx(WS_Num, 0)
                ElseIf W_Keta = 0 Then
                    W_RtnNum = COM07_MarumeEx(WS_Num, 0)
                ElseIf W_StrSeisu = "0" Then        '整数部分が0の時
                    If W_Syosu_Keta > 0 Then
                        Dim i As Integer
                        W_Keta = 0
                        For i = 1 To W_Syosu_Keta
                            If Mid(W_StrSyosu, i, 1) <> "0" Then
                                W_Keta = i
                                Exit For
                            End If
                        Next
                        W_Keta = W_Keta + PI_Keta - 1  '現在OP処理中の最上位有効数字の位置判定
                        ' A place count above 12 would fail the recursive call's range check, so
                        ' Math.Round is used instead. It is capped at Decimal's 28 places and
                        ' rounds an exact half to even by default.
                        If W_Keta > 12 Then
                            W_RtnNum = Math.Round(WS_Num, Math.Min(W_Keta, 28))
                        Else
                            W_RtnNum = COM07_MarumeEx(WS_Num, W_Keta)
                        End If
                    Else        '小数部分が０の時
                        W_RtnNum = WS_Num    '丸めは行わず、そのまま返す
                    End If
                Else        '整数部分が１以上の時
                    ' For 123.456 at 4 significant digits this asks for 1 place and gives 123.5.
                    W_Keta = PI_Keta - W_Seisu_Keta
                    W_RtnNum = COM07_MarumeEx(WS_Num, W_Keta)
                End If
            Else        '小数点以下の桁数で指定する場合
                Dim W_One As String

                If W_Syosu_Keta > PI_Keta Then
                    ' WS_Num is rebuilt from the text as the truncated value, and W_One is the
                    ' first dropped digit.
                    WS_Num = CDec(W_StrSeisu & "." & Left(W_StrSyosu, PI_Keta))
                    W_One = Mid(W_StrSyosu, PI_Keta + 1, 1)

                    Select Case W_One
                        ' A first dropped digit of 5 with only zeros after it keeps the result when
                        ' the last kept digit is even and raises it when odd: 2.5 gives 2, 3.5
                        ' gives 4, 0.125 at 2 places gives 0.12.
                        Case "5"
                            ' Removing every 0 leaves an empty string only when all digits after
                            ' the 5 are zeros, which is the exact-half case.
                            If Replace(Mid(W_StrSyosu, PI_Keta + 2), "0", "") = "" Then
                                ' At 0 places the parity comes from the last integer digit;
                                ' otherwise it comes from the last kept fractional digit.
                                If PI_Keta = 0 Then     '０が指定された場合
                                    Select Case Right(W_StrSeisu, 1)
                                        Case "0", "2", "4", "6", "8"
                                            W_RtnNum = WS_Num
                                        Case Else
                                            W_RtnNum = WS_Num + (10 ^ (-1 * PI_Keta))
                                    End Select
                                Else
                                    Select Case Mid(W_StrSyosu, PI_Keta, 1)
                                        Case "0", "2", "4", "6", "8"
                                            W_RtnNum = WS_Num
                                        Case Else
                                            W_RtnNum = WS_Num + (10 ^ (-1 * PI_Keta))
                                    End Select
                                End If
                            Else
                                ' A 5 followed by any non-zero digit is more than half and always
                                ' rounds up.
                                W_RtnNum = WS_Num + (10 ^ (-1 * PI_Keta))
                            End If
                        Case "0" To "4"
                            W_RtnNum = WS_Num
                        Case Else
                            W_RtnNum = WS_Num + (10 ^ (-1 * PI_Keta))
                    End Select
                Else
                    W_RtnNum = WS_Num
                End If
            End If

            ' CDec turns the result back into a Decimal, since after any rounding-up addition it
            ' is a Double. The sign removed at the start is then put back; recursive results
            ' arrive positive because they are computed from WS_Num.
            W_RtnNum = W_Sign * CDec(W_RtnNum)
exit_Com07_Marume:

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            W_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally

            If W_Msg <> "" Then
                MessageBox.Show(W_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return W_RtnNum

    End Function
    ''' <summary>
    ''' Splits PI_Kin at PI_ZeiRit percent. With Inside, 1100 at 10 gives tax 1100 × 10 / 110 = 100
    ''' and PO_ZeiOff 1000. With Soto and Down, 1234 at 10 gives 123.4, truncated to 123, and
    ''' PO_ZeiOff stays 1234.
    ''' </summary>
    Public Sub COM07_CalcZeiOff(PI_Kin As Decimal, PI_ZeiRit As Decimal, PI_InOut As TaxDirection, PI_Marume As Com07_RoundKbn, ByRef PO_ZeiOff As Decimal, ByRef PO_Zei As Decimal)

        Try
            PO_ZeiOff = 0
            PO_Zei = 0
            If PI_InOut = TaxDirection.Inside Then
                PO_Zei = PI_Kin * PI_ZeiRit / (100 + PI_ZeiRit)
                ' The two-stage flag is not passed, so UpTwoStage and UpDown_2dan act as plain Up
                ' and UpDown here.
                PO_Zei = CDec(COM07_RoundDecimal(PO_Zei, 0, PI_Marume))
                PO_ZeiOff = PI_Kin - PO_Zei
            Else
                PO_Zei = PI_Kin * PI_ZeiRit / 100
                PO_Zei = CDec(COM07_RoundDecimal(PO_Zei, 0, PI_Marume))
                PO_ZeiOff = PI_Kin
            End If

        Catch ex As Exception
            ' Any exception, such as division by zero when PI_ZeiRit is -100 with Inside, sets
            ' both outputs to 0 without a message.
            PO_ZeiOff = 0
            PO_Zei = 0
        End Try

    End Sub


End Module
