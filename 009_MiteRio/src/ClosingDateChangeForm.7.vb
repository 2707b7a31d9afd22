' Converts a pair of weekdays into a backward day count for the closing-date form. The function
' takes a base weekday as one kanji and a target weekday code from 91 (Monday) to 97 (Sunday). It
' returns how many days to step back from the base day to reach the nearest earlier target day,
' from 1 to 7, using a fixed lookup table instead of date arithmetic.
Option Strict On
Option Explicit On

Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001


#Region "Enum"
    ''' <summary>
    ''' Members take the values 0, 1 and 2 in declaration order because none is given explicitly.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        KeyInp
        SyousaiInp
    End Enum
#End Region

    ''' <summary>
    ''' 基準曜日から遡って、直近の対象曜日までの日数(1～7)を返す
    ''' </summary>
    ''' <param name="PI_KijyunYoubi">基準曜日</param>
    ''' <param name="PI_TargetYoubiNo">対象曜日(91:月曜日 92:火曜日...97:日曜日)</param>
    ''' <returns>遡る日数(該当なしの時は1)</returns>
    ''' <remarks>Ex.PI_KijyunYoubi = "月", PI_TargetYoubiNo = "97"の時に1を返す</remarks>
    Private Function GetDateGapBack_Youbi_and_YoubiNo(ByVal PI_KijyunYoubi As String, ByVal PI_TargetYoubiNo As String) As Integer

        Dim l_YoubiNo As Integer
        ' This default of 1 is what comes back whenever the target code is not one of 91 to 97 or
        ' the base weekday is not one of the seven kanji, for example a weekday written as an
        ' English name.
        l_YoubiNo = 1

        Try
            'PI_TargetYoubiNo = "91"の時は前月の最終月曜日を返す
            'PI_TargetYoubiNo = "92"の時は前月の最終火曜日を返す
            'PI_TargetYoubiNo = "93"の時は前月の最終水曜日を返す
            'PI_TargetYoubiNo = "94"の時は前月の最終木曜日を返す
            'PI_TargetYoubiNo = "95"の時は前月の最終金曜日を返す
            'PI_TargetYoubiNo = "96"の時は前月の最終土曜日を返す
            'PI_TargetYoubiNo = "97"の時は前月の最終日曜日を返す
            Select Case PI_TargetYoubiNo

                ' Every row follows one rule: with Monday as 0 through Sunday as 6, the result is
                ' ((base - target + 6) mod 7) + 1. Worked example: target 91 is 0, base 火 is 1, so
                ' (1 - 0 + 6) mod 7 + 1 = 1.
                Case "91"
                    Select Case PI_KijyunYoubi
                        ' The same weekday as the target yields a full week back, not zero, so the
                        ' day found is always strictly before the base day.
                        Case "月" : l_YoubiNo = 7
                        Case "火" : l_YoubiNo = 1
                        Case "水" : l_YoubiNo = 2
                        Case "木" : l_YoubiNo = 3
                        Case "金" : l_YoubiNo = 4
                        Case "土" : l_YoubiNo = 5
                        Case "日" : l_YoubiNo = 6
                    End Select

                ' Code 92 targets Tuesday (index 1): for base 月 (index 0), (0 - 1 + 6) mod 7 + 1 =
                ' 6, matching the first row below.
                Case "92"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 6
                        Case "火" : l_YoubiNo = 7
                        Case "水" : l_YoubiNo = 1
                        Case "木" : l_YoubiNo = 2
                        Case "金" : l_YoubiNo = 3
                        Case "土" : l_YoubiNo = 4
                        Case "日" : l_YoubiNo = 5
                    End Select

                Case "93"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 5
                        Case "火" : l_YoubiNo = 6
                        Case "水" : l_YoubiNo = 7
                        Case "木" : l_YoubiNo = 1
                        Case "金" : l_YoubiNo = 2
                        Case "土" : l_YoubiNo = 3
                        Case "日" : l_YoubiNo = 4
                    End Select

                Case "94"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 4
                        Case "火" : l_YoubiNo = 5
                        Case "水" : l_YoubiNo = 6
                        Case "木" : l_YoubiNo = 7
                        Case "金" : l_YoubiNo = 1
                        Case "土" : l_YoubiNo = 2
                        Case "日" : l_YoubiNo = 3
                    End Select

                Case "95"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 3
                        Case "火" : l_YoubiNo = 4
                        Case "水" : l_YoubiNo = 5
                        Case "木" : l_YoubiNo = 6
                        Case "金" : l_YoubiNo = 7
                        Case "土" : l_YoubiNo = 1
                        Case "日" : l_YoubiNo = 2
                    End Select
                Case "96"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 2
                        Case "火" : l_YoubiNo = 3
                        Case "水" : l_YoubiNo = 4
                        Case "木" : l_YoubiNo = 5
                        Case "金" : l_YoubiNo = 6
                        Case "土" : l_YoubiNo = 7
                        Case "日" : l_YoubiNo = 1
                    End Select
                ' Sunday is the last index, so the count simply runs from 1 for Monday up to 7 for
                ' Sunday.
                Case "97"
                    Select Case PI_KijyunYoubi
                        Case "月" : l_YoubiNo = 1
                        Case "火" : l_YoubiNo = 2
                        Case "水" : l_YoubiNo = 3
                        Case "木" : l_YoubiNo = 4
                        Case "金" : l_YoubiNo = 5
                        Case "土" : l_YoubiNo = 6
                        Case "日" : l_YoubiNo = 7
                    End Select
            End Select

        Catch eEx As Exception
        End Try

        ' Both inputs are matched as exact strings, so a code such as " 91" with a space falls
        ' through to the default.
        Return l_YoubiNo
    End Function
End Class
