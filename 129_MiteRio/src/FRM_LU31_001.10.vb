' Builds a customer ledger report into the XlsxReport1 workbook and keeps its print options in an
' INI file. KeiStruct holds one running total, either for a slip or for a customer, and Initialize
' seeds its start and current balances from a data row or from arguments according to m_Joken.
' PrintRowKurikosi reads the start balances from m_tokKei to write a carried-forward row at
' m_xlsOutRowCount, then moves that shared row cursor down. ReadIni fills m_Joken from the section
' named after the form, and WriteIni stores the same keys back so that a later ReadIni restores
' them.
Imports FKDef = LornefenFkLB.FKCom.DbCommon.Definition_Renamed
Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' One totals record. Three parallel groups of tax, amount, ZeiOff and Zeikomi fields carry the
    ''' prefixes Uri, Mae and Gen, and there is a start/current balance pair for the Uri side and
    ''' for the Mae side. Initialize must run before the record is used, because a Structure's own
    ''' default for TaxProcFl would be the enum's zero value rather than SeiqSoto.
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String
        Public TaxProcFl As FKDef.genmTaxProcFl
        Public DataNo As Integer
        Public DenNo As Integer
        Public KeiNm As String
        Public TokskCd As String
        Public TokskNm1 As String
        Public TokskNm2 As String
        Public TokskRm As String
        Public SeqskCd As String
        Public UriZei As Decimal
        Public UriKin As Decimal
        Public UriZeiOff As Decimal
        Public UriZeikomi As Decimal
        Public MaeZei As Decimal
        Public MaeKin As Decimal
        Public MaeZeiOff As Decimal
        Public MaeZeikomi As Decimal
        Public GenZei As Decimal
        Public GenKin As Decimal
        Public GenZeiOff As Decimal
        Public GenZeikomi As Decimal
        Public KesiYmd As String
        Public ExistOtherKesiYmd As Boolean
        Public MiKesiKin As Decimal
        Public UriNykKin As Decimal
        Public MaeNykKin As Decimal
        Public MaeFuriNykKin As Decimal
        ''' <summary>
        ''' Start balances stay fixed once Initialize has run. On the customer path the current
        ''' balances begin as copies of the start balances, but only for the side or sides that
        ''' Taisyo selects.
        ''' </summary>
        Public UriStartZan As Decimal
        Public UriCurrentZan As Decimal
        Public MaeStartZan As Decimal
        Public MaeCurrentZan As Decimal
        Public Genkake_Fl As Integer
        Public Nyuden_Syu_FL As Integer
        Public LineSu As Integer

        ''' <summary>
        ''' PI_IsDenKei chooses the path. The slip path reads slip identifiers and takes its start
        ''' balances from the two optional arguments. The customer path reads customer columns and
        ''' takes start balances from the row. Example on the customer path: with Taisyo.Mae,
        ''' chkToksk_Out False, MAE_START_ZAN = 1200 and START_ZAN = 500, the result is MaeStartZan
        ''' = MaeCurrentZan = 1200 while UriStartZan and UriCurrentZan stay 0. On the slip path both
        ''' current balances stay 0.
        ''' </summary>
        Public Sub Initialize(PI_IsDenKei As Boolean, Optional ByRef PI_dataRow As DataRow = Nothing,
                              Optional PI_UriStartZan As Decimal = 0, Optional PI_MaeStartZan As Decimal = 0)

            ' Every field is reset first, so a reused KeiStruct carries nothing over from the
            ' previous total, and a Nothing row leaves all amounts at zero.
            Me.DataType = ""
            Me.TaxProcFl = FKDef.genmTaxProcFl.SeiqSoto
            Me.DataNo = 0
            Me.DenNo = 0
            Me.KeiNm = ""
            Me.TokskCd = ""
            Me.TokskNm1 = ""
            Me.TokskNm2 = ""
            Me.TokskRm = ""
            Me.SeqskCd = ""

            Me.UriZei = 0
            Me.UriKin = 0
            Me.UriZeiOff = 0
            Me.UriZeikomi = 0
            Me.MaeZei = 0
            Me.MaeKin = 0
            Me.MaeZeiOff = 0
            Me.MaeZeikomi = 0
            Me.GenZei = 0
            Me.GenKin = 0
            Me.GenZeiOff = 0
            Me.GenZeikomi = 0

            Me.KesiYmd = ""
            Me.ExistOtherKesiYmd = False
            Me.MiKesiKin = 0


            Me.UriNykKin = 0
            Me.MaeNykKin = 0
            Me.MaeFuriNykKin = 0

            Me.UriStartZan = 0
            Me.UriCurrentZan = 0
            Me.MaeStartZan = 0
            Me.MaeCurrentZan = 0

            Me.Genkake_Fl = 0
            Me.Nyuden_Syu_FL = 0
            Me.LineSu = 0

            If PI_IsDenKei Then
                If PI_dataRow IsNot Nothing Then
                    ' Row values are converted implicitly to each field's type, so these columns
                    ' must hold values that convert to String or Integer.
                    Me.DataType = PI_dataRow.Item("DATA_TYPE")
                    ' CType turns the stored number into the enum without checking that it names a
                    ' defined member.
                    Me.TaxProcFl = CType(PI_dataRow.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    Me.DataNo = PI_dataRow.Item("DATA_NO")
                    Me.DenNo = PI_dataRow.Item("DEN_NO")
                    Me.Genkake_Fl = PI_dataRow.Item("GENKAKE_FL")
                    Me.Nyuden_Syu_FL = PI_dataRow.Item("NYUDEN_SYU_FL")
                End If

                ' Only DataType "5" is labelled as a sales slip; any other value, including the
                ' empty default when no row is given, is labelled as a payment slip.
                If Me.DataType = "5" Then
                    Me.KeiNm = "売上伝票"
                Else
                    Me.KeiNm = "入金伝票"
                End If

                ' The start balances are copied here even when no row is given, so a slip record
                ' can be seeded from the arguments alone.
                Me.UriStartZan = PI_UriStartZan
                Me.MaeStartZan = PI_MaeStartZan
            Else
                If PI_dataRow IsNot Nothing Then
                    ' Trim removes surrounding spaces, so codes and names compare and print
                    ' without padding.
                    Me.TokskCd = Trim(PI_dataRow.Item("TOKSK_CD"))
                    Me.SeqskCd = Trim(PI_dataRow.Item("SEQSK_CD"))
                    Me.TaxProcFl = CType(PI_dataRow.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    ' KeiNm and TokskRm both come from TOKSK_RM.
                    Me.KeiNm = Trim(PI_dataRow.Item("TOKSK_RM"))
                    Me.TokskNm1 = Trim(PI_dataRow.Item("TOKSK_NM1"))
                    Me.TokskNm2 = Trim(PI_dataRow.Item("TOKSK_NM2"))
                    Me.TokskRm = Trim(PI_dataRow.Item("TOKSK_RM"))

                    '得先計が出力対象でない場合
                    If m_Joken.chkToksk_Out = False Then
                        ' When chkToksk_Out is True this block is skipped, both start balances
                        ' stay zero, and the seeding below therefore copies zeros into the current
                        ' balances.
                        If m_Joken.Taisyo = Taisyo.All Then
                            Me.UriStartZan = PI_dataRow.Item("START_ZAN")
                            Me.MaeStartZan = PI_dataRow.Item("MAE_START_ZAN")

                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            Me.MaeStartZan = PI_dataRow.Item("MAE_START_ZAN")

                        Else
                            Me.UriStartZan = PI_dataRow.Item("START_ZAN")

                        End If
                    End If
                End If

                ' Only the balance side chosen by Taisyo is seeded from its start balance; the
                ' other side keeps its zero current balance.
                If m_Joken.Taisyo = Taisyo.All Then
                    Me.UriCurrentZan = Me.UriStartZan
                    Me.MaeCurrentZan = Me.MaeStartZan

                ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                    Me.MaeCurrentZan = Me.MaeStartZan

                Else
                    Me.UriCurrentZan = Me.UriStartZan

                End If
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' InitErr is 0, Init is 1 and Hyoji is 2.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' enmCol1 and enmCol2 number the columns of two stacked rows from 0. ListEnd is the column
    ''' count: 16 in both enums, so the two rows line up.
    ''' </summary>
    Private Enum enmCol1 As Integer
        DenYmd = 0
        LineNo
        HinCd
        Kikaku
        LotRenban
        Jur
        JurTaniNm
        TankaFlNm
        Zei
        Zeirit
        Blank2
        MaeZandaka
        Blank3_KesiYmd
        NounyuNm1
        Blank5
        DataType
        ListEnd
    End Enum
    Private Enum enmCol2 As Integer
        DenNo = 0
        DenkuRm
        HinNm
        Blank1
        LotNo
        Sur
        TaniNm
        Tanka
        UriKin
        UriZeikomi
        NykKin
        ''' <summary>
        ''' Columns pair by index with enmCol1 in the row above. For example, UriZandaka at 11 sits
        ''' under MaeZandaka, and MiKesiKin at 12 sits under Blank3_KesiYmd.
        ''' </summary>
        UriZandaka
        MiKesiKin
        Bikou
        CheckMk
        DataNo
        ListEnd
    End Enum


    '機能：前ページ繰越行出力処理
    '返値：False=異常終了，True=正常終了
    '備考：
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer

        Dim msgTitle As String = "前ページ繰越"
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1
                ' Each Taisyo case writes only the balance columns it shows, and the carried-over
                ' label is written in all three.
                If m_Joken.Taisyo = Taisyo.All Then
                    ' The "#,##0" format groups thousands and shows no decimals; for example,
                    ' 1234567.4 displays as 1,234,567.
                    .Cell("**残高_前受", , m_xlsOutRowCount).Attr.Format = "#,##0"
                    .Cell("**残高_前受", , m_xlsOutRowCount).Value = m_tokKei.MaeStartZan
                    ' The full-width spaces push the label to the right within the item name cell.
                    .Cell("**品名", , m_xlsOutRowCount).Value = "　　　　　　　　　　　　　　【繰越】"
                    .Cell("**残高_売掛", , m_xlsOutRowCount).Attr.Format = "#,##0"
                    .Cell("**残高_売掛", , m_xlsOutRowCount).Value = m_tokKei.UriStartZan
                ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                    .Cell("**残高_前受", , m_xlsOutRowCount).Attr.Format = "#,##0"
                    .Cell("**残高_前受", , m_xlsOutRowCount).Value = m_tokKei.MaeStartZan
                    .Cell("**品名", , m_xlsOutRowCount).Value = "　　　　　　　　　　　　　　【繰越】"
                Else
                    .Cell("**品名", , m_xlsOutRowCount).Value = "　　　　　　　　　　　　　　【繰越】"
                    .Cell("**残高_売掛", , m_xlsOutRowCount).Attr.Format = "#,##0"
                    .Cell("**残高_売掛", , m_xlsOutRowCount).Value = m_tokKei.UriStartZan
                End If
            End With


            ' The row counter advances only after the ruling is printed, so on failure the next
            ' write lands on this same row again.
            If PrintKeisen() < 0 Then
                Exit Try
            End If

            '一行挿入
            m_xlsOutRowCount += m_Design_Rows

            ' Returns 0 on success and -255 otherwise; PO_ErrMsg is filled only by an exception,
            ' so -255 with an empty message means PrintKeisen failed.
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names the class and method where the error
            ' was caught.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message &
                vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString &
                vbCrLf & sf.GetMethod.Name
        End Try
        Return ret

    End Function

    '機能：開始時処理（INIファイル読込）
    '返値：False=異常終了，True=正常終了
    '備考：
    Private Function ReadIni() As Integer

        Dim msgTitle As String = "initファイル読込"
        Dim msgText As String = ""
        ' paramValueG is shared by every key, so each check reads it straight after its own
        ' Com05_IniGet call.
        Dim paramValueG As String = ""
        Dim ret As Integer = -255

        Try
            '税額出力方法
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou",
                            paramValueG) = 0 Then
                m_Joken.ZeiSyutuHou = paramValueG
            End If

            '帳票印刷条件フラグ（印刷しない）
            '発生額0
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            '開始時残高0
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If
            '終了残高0
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            '全部
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            '伝票計
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DenKei",
                            paramValueG) = 0 Then
                ' The text is converted implicitly to the field's type. If that conversion throws,
                ' Catch skips every key below, and the method shows a warning and returns -255.
                m_Joken.DenKei = paramValueG
            Else
                m_Joken.DenKei = DenpyoKei.Both
            End If

            '自社印字
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya",
                            paramValueG) = 0 Then
                m_Joken.Jisya = paramValueG
            Else
                m_Joken.Jisya = JisyaSyuturyoku.Ari
            End If

            '備考印字
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Bikou",
                            paramValueG) = 0 Then
                m_Joken.Bikou_Up = paramValueG
            Else
                m_Joken.Bikou_Up = Bikou_Up_Hyo.Nounyusaki
            End If

            'コメント
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Tekiyo",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Gyo_Tekiyo = True
            Else
                m_Joken.Gyo_Tekiyo = False
            End If

            '商品備考
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Memo",
                            paramValueG) = 0 And paramValueG = "1" Then
                m_Joken.Gyo_Memo = True
            Else
                m_Joken.Gyo_Memo = False
            End If


            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText = ex.Message &
                vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString &
                vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors are shown as a warning here, and ret stays -255.
            If msgText <> vbNullString Then
                MessageBox.Show(msgText, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return ret

    End Function

    '機能:終了時処理（INIファイル書込）
    '返値:False=異常終了,True=正常終了
    '備考:
    Private Function WriteIni() As Integer

        Dim msgTitle As String = "終了時処理"
        Dim msgText As String = ""
        Dim ret As Integer = -255

        Try
            '税額出力方法
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", cboZeiSyutuHou.SelectedIndex)


            '帳票印刷条件フラグ（印刷しない）
            '発生額0
            If m_Joken.Jogai_Hassei0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            '開始時残高0
            If m_Joken.Jogai_StartZan0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            '終了残高0
            If m_Joken.Jogai_EndZan0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            '全部
            If m_Joken.Jogai_All0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            '伝票計
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenKei", m_Joken.DenKei)

            '自社印字
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", m_Joken.Jisya)

            '備考印字
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bikou", m_Joken.Bikou_Up)

            'コメント
            If m_Joken.Gyo_Tekiyo = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Tekiyo", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Tekiyo", "0")
            End If

            '商品備考
            If m_Joken.Gyo_Memo = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Memo", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Gyo_Memo", "0")
            End If

            ' The return values of Com05_IniSet are not checked, so only an exception makes this
            ' return -255.
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText = ex.Message &
                vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString &
                vbCrLf & sf.GetMethod.Name
        Finally
            If msgText <> vbNullString Then
                MessageBox.Show(msgText, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return ret

    End Function


End Class
