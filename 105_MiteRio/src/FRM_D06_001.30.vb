' Sets which cells of one record in the main FarPoint spread grid the user may edit, and how some
' amount cells are drawn. It decides from values already in that record and from form-wide
' settings. Each field is addressed through m_SpdInfo.Fld(n): Dan is a row offset added to the
' record's first row and Retu is the column, so one record can span several grid rows. The
' record's cells are read first, then a decision tree driven by the count in field 46, the
' currency in field 3 and the form code in field 38 calls SetCellState_Editable per field. A final
' pass applies display settings to text colour and negative-red formatting, and any exception
' becomes a message box instead of being rethrown.
Option Explicit On


Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "メソッド"
    ''' <summary>
    ''' Must run after the record's cells hold their values, because every decision reads them back
    ''' from the grid; for example, with PI_FirstRow 6 and a field whose Dan is 1, the cell used is
    ''' on row 7.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

        ' Stays empty unless the Catch fills it, and the Finally block relies on that to decide
        ' whether to show an error.
        Dim WK_ERR_Msg As String = ""
        Dim T_SIRESAKI_KBN As Integer
        Dim T_SIRE_KEITAI As String
        Dim T_TUKA_CD As String
        Dim T_JYURYO_KEISAN_TAISYOU As Integer
        ' The integer cell values are assigned straight into these enum-typed locals, so the
        ' comparisons below test enum members against the stored integer codes.
        Dim T_ZAIKO_KANRI As genmLotFl
        Dim T_ZAIKO_YOUHI As genmZaikoYouhi
        Dim T_GENKA_KESAN_HOUHOU_KBN As genmGenkaHou
        Dim T_SIIRE_SU As Integer
        Dim T_DENPYOU_NO_HASSOU_KBN As String

        Try

            ' Field 46 drives the top-level split: zero opens the record for entry, and any other
            ' value closes most fields.
            T_SIIRE_SU = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(46).Dan, m_SpdInfo.Fld(46).Retu)

            T_SIRESAKI_KBN = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(34).Dan, m_SpdInfo.Fld(34).Retu)
            T_SIRE_KEITAI = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
            T_TUKA_CD = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu)
            ' Read from field 6, the same field whose editability is set below; its trimmed text
            ' gates field 8 for forms 410, 420 and 430.
            T_DENPYOU_NO_HASSOU_KBN = GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu)
            T_JYURYO_KEISAN_TAISYOU = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(56).Dan, m_SpdInfo.Fld(56).Retu)
            T_ZAIKO_KANRI = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(48).Dan, m_SpdInfo.Fld(48).Retu)
            T_ZAIKO_YOUHI = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(51).Dan, m_SpdInfo.Fld(51).Retu)
            T_GENKA_KESAN_HOUHOU_KBN = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(52).Dan, m_SpdInfo.Fld(52).Retu)

            ' Zero count: field 1 opens and field 2 closes, the reverse of the nonzero branch.
            If T_SIIRE_SU = 0 Then
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, True)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, False)

                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, True)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, True)

                ' Field 30 is also unlocked through the cell's own Locked property before the
                ' helper call.
                spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu).Locked = False
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, True)

                ' With a blank field 3 (spaces only also count as blank after Trim), the form code
                ' picks whether field 3 or fields 4 and 5 are open, and the detail fields below
                ' are closed.
                If Trim(T_TUKA_CD) = "" Then
                    Select Case T_SIRE_KEITAI
                        ' These nine codes are exactly the three groups handled in the
                        ' filled-currency branch; any other code opens fields 4 and 5 instead of
                        ' 3.
                        Case "410", "412", "413", "420", "422", "423", "430", "432", "433"
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, True)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, False)

                        Case Else
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, True)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, True)

                    End Select

                    ' Field 6 here, and fields 14 and 15 below, are touched only when their flag
                    ' is Ari; otherwise they keep their current state.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, False)
                    End If

                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, False)

                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, False)
                    End If

                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, False)
                Else
                    ' Currency present: fields 3 to 5 open, and the rest depends on the form-level
                    ' currency, the weight flag and the form code.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, True)

                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, True)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, True)
                    End If

                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, True)
                    ' Field 17 follows display setting 14, the same setting that later decides
                    ' whether its text is visible.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(14))
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, True)

                    ' These compare m_Target.TUKA_CD, not the row's field 3 value; with JPY,
                    ' fields 24 and 25 open and 20 and 21 close, and any other code swaps them, so
                    ' one pair is editable at a time.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, (m_Target.TUKA_CD = "JPY"))
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, (m_Target.TUKA_CD = "JPY"))
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, (m_Target.TUKA_CD <> "JPY"))
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, (m_Target.TUKA_CD <> "JPY"))

                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, True)

                    ' Weight flag 0 opens field 28, but the form-code cases below can close it
                    ' again; for example, code 422 with flag 0 opens it here and the 412/422/432
                    ' case then closes it, so this must stay before the Select.
                    If T_JYURYO_KEISAN_TAISYOU = 0 Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, True)
                    Else
                        SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, False)
                    End If
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, False)

                    ' Codes outside the nine listed match no case, leaving fields 6, 7, 8, 10, 22
                    ' and 23 in whatever state they already had.
                    Select Case T_SIRE_KEITAI
                        Case "410", "420", "430"
                            ' Field 10 follows display setting 9, matching the colour pass below
                            ' that hides field 10's text when that setting is false.
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(9))
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                ' Field 6 opens only when the value read from field 51 equals
                                ' Need.
                                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, T_ZAIKO_YOUHI = genmZaikoYouhi.Need)
                            End If
                            ' Field 8 needs both field 48 equal to Lot and non-blank text in field
                            ' 6; for example, Lot with field 6 blank keeps field 8 closed.
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, (T_ZAIKO_KANRI = genmLotFl.Lot) AndAlso (T_DENPYOU_NO_HASSOU_KBN.Trim() <> ""))
                            ' Fields 22 and 23 open only when field 52 is not SoukoMovingAvg and
                            ' display setting 11 is on, the same setting that governs their colour
                            ' below.
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, (T_GENKA_KESAN_HOUHOU_KBN <> genmGenkaHou.SoukoMovingAvg) AndAlso (MDL_Main.g_Settei.Hyoji_ItemValue(11)))
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, (T_GENKA_KESAN_HOUHOU_KBN <> genmGenkaHou.SoukoMovingAvg) AndAlso (MDL_Main.g_Settei.Hyoji_ItemValue(11)))

                        ' This group closes fields 6, 7, 8, 10, 22, 23, 28 and 29 (6 and 7 only
                        ' when gunyUSE_SOUKO is Ari), overriding the weight decision made above.
                        Case "412", "422", "432"
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, False)
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, False)
                            End If
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, False)
                            End If
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, False)

                        ' Like the previous group, except that field 10 still follows setting 9
                        ' and field 28 keeps the result of the weight check.
                        Case "413", "423", "433"
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, False)
                            End If
                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, False)
                            End If
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(9))
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, False)

                    End Select

                End If

            Else
                ' Nonzero count: field 1 closes, only fields 4 and 5 of the entry fields stay
                ' open, and the detail fields close except the currency-dependent pair.
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, False)

                If T_SIIRE_SU <> 0 Then
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, True)
                Else
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, False)
                End If

                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, True)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, True)

                ' Unlike the zero-count path, this path sets only field 7, not field 6, and only
                ' when gunyUSE_SOUKO is Ari.
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, False)
                End If

                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, False)

                ' Same rule as the filled-currency path: m_Target.TUKA_CD equal to JPY opens 24
                ' and 25, and anything else opens 20 and 21.
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, (m_Target.TUKA_CD = "JPY"))
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, (m_Target.TUKA_CD = "JPY"))
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, (m_Target.TUKA_CD <> "JPY"))
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, (m_Target.TUKA_CD <> "JPY"))

                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, False)
                SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, False)

            End If

            '******************************************************************************************************
            'スプレッドの列のプロパティの文字色の変更
            '*******************************************************************************************************
            Dim wk_Hyoji09 As Boolean
            Dim wk_Hyoji10 As Boolean
            Dim wk_Hyoji11 As Boolean
            Dim wk_Hyoji14 As Boolean

            ' Runs on every path after the editability rules; a false display setting draws the
            ' cell text Transparent, so the value stays in the cell but is not seen, and a true
            ' one draws it black.
            With spd1_Main
                wk_Hyoji09 = MDL_Main.g_Settei.Hyoji_ItemValue(9)
                .Cells(PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu).ForeColor = If(wk_Hyoji09, Color.Black, Color.Transparent)

                wk_Hyoji10 = MDL_Main.g_Settei.Hyoji_ItemValue(10)
                .Cells(PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu).ForeColor = If(wk_Hyoji10, Color.Black, Color.Transparent)

                wk_Hyoji11 = MDL_Main.g_Settei.Hyoji_ItemValue(11)
                ' DirectCast requires the cell type to be CurrencyCellType, and any other type
                ' throws InvalidCastException, which skips the remaining colour settings.
                ' NegativeRed follows the same flag, so negative amounts are not painted red in a
                ' cell whose text is hidden.
                DirectCast(.Cells(PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu).CellType, CurrencyCellType).NegativeRed = wk_Hyoji11
                .Cells(PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu).ForeColor = If(wk_Hyoji11, Color.Black, Color.Transparent)

                DirectCast(.Cells(PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu).CellType, CurrencyCellType).NegativeRed = wk_Hyoji11
                .Cells(PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu).ForeColor = If(wk_Hyoji11, Color.Black, Color.Transparent)

                wk_Hyoji14 = MDL_Main.g_Settei.Hyoji_ItemValue(14)
                DirectCast(.Cells(PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).CellType, CurrencyCellType).NegativeRed = wk_Hyoji14
                .Cells(PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu).ForeColor = If(wk_Hyoji14, Color.Black, Color.Transparent)

                ' Field 18 gets no editability rule here but shares setting 14 with field 17 for
                ' visibility.
                .Cells(PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu).ForeColor = If(wk_Hyoji14, Color.Black, Color.Transparent)

            End With

        Catch ex As Exception


            ' Frame 0 of a stack trace built here is this method, so the message names this class
            ' and method, not the deeper frame where the exception arose.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' The error is shown instead of rethrown, so callers carry on normally, and cells
            ' handled before the failure keep their new state.
            WK_ERR_Msg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + st.GetMethod.ReflectedType.ToString + ControlChars.NewLine + st.GetMethod.Name
        Finally

            ' An empty message means nothing was caught, so no box is shown.
            If WK_ERR_Msg <> "" Then
                System.Windows.Forms.MessageBox.Show(WK_ERR_Msg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
