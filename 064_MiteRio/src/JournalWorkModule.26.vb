' Defines the codes and record layouts for journal entries and turns one entry into a single
' comma-separated line of journal text. gtypSiwakeRec holds one entry with a debit (KARI) side and
' a credit (KASI) side, and gtypSiwakeByKessan groups such entries under a closing date and a
' path. MakeLineString_For_SiwakeTxt reads a filled record and returns its line and any error
' message through ByRef parameters. Several enumeration values are written into that line as
' numbers, so their numeric values are part of the output format.
Option Strict On
Option Explicit On

Partial Module JournalWorkModule

    ''' <summary>
    ''' Only the first member has an explicit value, so Rireki_NotDel is 1 and Rireki_Del is 2;
    ''' inserting a member between them would renumber the ones after it.
    ''' </summary>
    Private Enum enmDataKbn As Integer
        Real = 0        '実データ
        Rireki_NotDel   '削除（取消）履歴データ（削除しない）
        Rireki_Del      '削除（取消）履歴データ（削除する）
    End Enum

    Public Enum genmSyutuKjn
        Voucher = 0     '伝票日付
        Sime            '締め日付
    End Enum

    ''' <summary>
    ''' Kawase and Mawari are numbered implicitly as 2 and 3, and TEG_SYUBETU is written into the
    ''' text line as this number.
    ''' </summary>
    Public Enum genmDjnTegSyubetu As Integer
        None = 0
        PromissoryNote = 1
        Kawase
        Mawari
    End Enum

    ''' <summary>
    ''' Komi is 2 and BatchExclude is 3 by implicit numbering; both side flags are written into the
    ''' line as these numbers, not as names.
    ''' </summary>
    Public Enum JournalTaxFlag As Integer
        None = 0
        Exclude = 1
        Komi
        BatchExclude
    End Enum

    Public Enum genmOutKbn
        Unissued = 0    '未出力のみ
        Sumi = 1        '全て
    End Enum

    ''' <summary>
    ''' Code fields are kept as text and trimmed before conversion, so every string field read by
    ''' MakeLineString_For_SiwakeTxt must be set. A default structure holds Nothing strings, and
    ''' Trim on Nothing throws, which sends the call to its failure result. DENPYO_YMD and a
    ''' non-blank BillDate must hold at least eight digits in year, month, day order.
    ''' </summary>
    Public Structure gtypSiwakeRec
        Dim DATA_NO As Integer
        Dim DENPYO_YMD As String
        Dim DENPYO_NO As Integer
        Dim KARI_BMN As String
        Dim KARI_KMK As String
        Dim KARI_HJO As String
        Dim KARI_ZEI_KMK As String
        Dim KARI_ZEI_HJO As String
        Dim KARI_GAK As Decimal
        Dim KARI_ZEI As Decimal
        Dim KARI_ZEI_FL As JournalTaxFlag
        Dim KARI_ZEIKBN As String
        Dim KASI_BMN As String
        Dim KASI_KMK As String
        Dim KASI_HJO As String
        Dim KASI_ZEI_KMK As String
        Dim KASI_ZEI_HJO As String
        Dim KASI_GAK As Decimal
        Dim KASI_ZEI As Decimal
        Dim KASI_ZEI_FL As JournalTaxFlag
        Dim KASI_ZEIKBN As String
        Dim Summary As String
        Dim FUSEN As Integer
        Dim DENSI_BUNSYO As String
        Dim BillNo As String
        Dim TEG_SYUBETU As genmDjnTegSyubetu
        Dim BillDate As String
        Dim TORISK_NM As String
        Dim BANK_NM As String
        Dim GyakuSiwakeFlg As Boolean
    End Structure

    ''' <summary>
    ''' Holds the entries for one closing date together with a path; Siwake stays Nothing until an
    ''' array is assigned.
    ''' </summary>
    Public Structure gtypSiwakeByKessan
        Dim KessanYmd As String
        Dim Siwake() As gtypSiwakeRec
        Dim FullPath As String
    End Structure

    Public Enum genmTekiyou As Integer
        DataNo = 1
        TekiNm = 2
    End Enum

    Public Enum genmTenkiKbn
        None = 0
        Denpyo      '伝票単位
        DayGrp      '科目引残区分単位
        ToriskGrp   '先単位
        Total
    End Enum

    Private Structure typGrpKey
        Dim DATA_NO As Integer
        Dim VoucherDate As String
        Dim VoucherNo As Integer
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim TORISK_CD As String
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TORISK_DAIJIN_HJO As String
        Dim BUKA_DAIJIN_BMN As String
    End Structure
    Private Structure typStepInfo
        Dim StepNo As Integer
        Dim PbrVal As Integer
        Dim PbrMax As Integer
    End Structure

    ''' <summary>
    ''' Builds the whole line in PO_OneLine column by column, so the order of the appends is the
    ''' column order of the output. It returns 0 only when every step succeeds; otherwise PO_ErrMsg
    ''' carries the exception text and PO_OneLine holds whatever had been built so far.
    ''' </summary>
    Private Function MakeLineString_For_SiwakeTxt(ByRef PI_SiwakeRec As gtypSiwakeRec, ByRef PO_OneLine As String, ByRef PO_ErrMsg As String) As Integer
        '***************************************************************************************************
        '*  機能     : 仕訳テキスト4.0（FD000）データ生成処理
        '*  関数名   : Function MakeLineString_For_SiwakeTxt(ByRef PI_SiwakeRec As gtypSiwakeRec, ByRef PO_OneLine As String, ByRef PO_ErrMsg As String) As Integer
        '*  戻り値   : 0　　　　　　：正常
        '*           : それ以外　　　：エラー
        '***************************************************************************************************
        Dim intBuf As Integer

        ' Set to the failure code first, so any exception leaves -255 as the result; only the
        ' assignment after the last column sets 0.
        MakeLineString_For_SiwakeTxt = -255

        Try
            PO_OneLine = ""
            PO_ErrMsg = ""

            '年月日
            PO_OneLine = PO_OneLine & CInt(Mid(PI_SiwakeRec.DENPYO_YMD, 1, 4)) & ""
            PO_OneLine = PO_OneLine & "," & CInt(Mid(PI_SiwakeRec.DENPYO_YMD, 5, 2))
            PO_OneLine = PO_OneLine & "," & CInt(Mid(PI_SiwakeRec.DENPYO_YMD, 7, 2))
            '伝票番号
            PO_OneLine = PO_OneLine & "," & 1 '連番
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.DENPYO_NO '伝票番号
            'データ区分
            PO_OneLine = PO_OneLine & "," & 0
            '科目
            If IsNumeric(PI_SiwakeRec.KARI_KMK.Trim) = True Then
                ' Numeric codes lose their leading zeros, so "0015" becomes 15; blank or
                ' non-numeric codes are written as 0. The same rule applies to the sub-account,
                ' tax-account and department codes below.
                intBuf = CInt(PI_SiwakeRec.KARI_KMK.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '借方科目
            '補助
            If IsNumeric(PI_SiwakeRec.KARI_HJO.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KARI_HJO.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '借方補助科目
            If IsNumeric(PI_SiwakeRec.KASI_KMK.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_KMK.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '貸方科目
            If IsNumeric(PI_SiwakeRec.KASI_HJO.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_HJO.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '貸方補助科目
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_GAK    '借方金額（税抜き）
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_GAK    '貸方金額（税抜き）
            If IsNumeric(PI_SiwakeRec.KARI_ZEI_KMK.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KARI_ZEI_KMK.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf
            If IsNumeric(PI_SiwakeRec.KARI_ZEI_HJO.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KARI_ZEI_HJO.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf
            If IsNumeric(PI_SiwakeRec.KASI_ZEI_KMK.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_ZEI_KMK.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf
            If IsNumeric(PI_SiwakeRec.KASI_ZEI_HJO.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_ZEI_HJO.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf
            If IsNumeric(PI_SiwakeRec.KARI_ZEIKBN.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KARI_ZEIKBN.Trim)
            Else
                ' Unlike the other codes, a blank or non-numeric tax class falls back to -1 rather
                ' than 0, so an unset class stays distinct from class 0.
                intBuf = -1
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '税区分（借方）
            If IsNumeric(PI_SiwakeRec.KASI_ZEIKBN.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_ZEIKBN.Trim)
            Else
                intBuf = -1
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '税区分（貸方）
            PO_OneLine = PO_OneLine & "," & -1            '借方部課コード（旧）
            PO_OneLine = PO_OneLine & "," & -1            '貸方部課コード（旧）
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEI_FL '借方税込み区分
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEI_FL '貸方税込み区分
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KARI_ZEI   '借方消費税額
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.KASI_ZEI   '貸方消費税額
            ' Text columns are wrapped in double quotes and inner quotes are doubled, so ab"c is
            ' written as "ab""c"; this keeps commas and quotes inside the summary from breaking
            ' the columns.
            PO_OneLine = PO_OneLine & ",""" & Replace(PI_SiwakeRec.Summary, """", """""") & """"   '摘要
            If IsNumeric(PI_SiwakeRec.KARI_BMN.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KARI_BMN.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '借方部門コード
            If IsNumeric(PI_SiwakeRec.KASI_BMN.Trim) = True Then
                intBuf = CInt(PI_SiwakeRec.KASI_BMN.Trim)
            Else
                intBuf = 0
            End If
            PO_OneLine = PO_OneLine & "," & intBuf '貸方部門コード
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.FUSEN            '付箋
            ' Columns without data are written as empty quoted fields so that every later column
            ' keeps its position.
            PO_OneLine = PO_OneLine & ",""" & """"                        'プロジェクトコード
            PO_OneLine = PO_OneLine & ",""" & Replace(PI_SiwakeRec.DENSI_BUNSYO, """", """""") & """" '付箋本文
            PO_OneLine = PO_OneLine & ",""" & """"        '工事番号
            PO_OneLine = PO_OneLine & ",""" & """"        '補助金額
            PO_OneLine = PO_OneLine & ",""" & """"        '取引区分（借方）
            PO_OneLine = PO_OneLine & ",""" & """"        '取引区分（貸方）
            PO_OneLine = PO_OneLine & ",""" & """"        '非課税区分（借方）
            PO_OneLine = PO_OneLine & ",""" & """"        '非課税区分（貸方）
            PO_OneLine = PO_OneLine & ",""" & """"        '税率（借方）
            PO_OneLine = PO_OneLine & ",""" & """"        '税率（貸方）
            PO_OneLine = PO_OneLine & ",""" & """"        '軽減税率区分（借方）
            PO_OneLine = PO_OneLine & ",""" & """"        '軽減税率区分（貸方）
            PO_OneLine = PO_OneLine & "," & 0             '消費税仮払い計算区分
            PO_OneLine = PO_OneLine & "," & 0             '消費税経理方式区分
            PO_OneLine = PO_OneLine & "," & 0             '消費税自動生成区分
            ' Nine empty unquoted columns follow; removing or adding one would shift the bill
            ' columns after them.
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ","
            PO_OneLine = PO_OneLine & ",""" & Replace(PI_SiwakeRec.BillNo, """", """""") & """" '手形番号
            PO_OneLine = PO_OneLine & "," & PI_SiwakeRec.TEG_SYUBETU    '手形種別
            ' A blank bill date writes 0 for year, month and day. A bill date of Nothing makes
            ' Trim throw, so BillDate must be set even when the entry has no bill.
            If PI_SiwakeRec.BillDate.Trim <> "" Then
                PO_OneLine = PO_OneLine & "," & CInt(Mid(PI_SiwakeRec.BillDate, 1, 4))       '支払期日年
                PO_OneLine = PO_OneLine & "," & CInt(Mid(PI_SiwakeRec.BillDate, 5, 2))       '支払期日月
                PO_OneLine = PO_OneLine & "," & CInt(Mid(PI_SiwakeRec.BillDate, 7, 2))       '支払期日日
            Else
                PO_OneLine = PO_OneLine & "," & 0           '支払期日年
                PO_OneLine = PO_OneLine & "," & 0           '支払期日月
                PO_OneLine = PO_OneLine & "," & 0           '支払期日日
            End If
            ' The bill institution class is always empty, while the two columns after it carry the
            ' counterparty name and the bank name.
            PO_OneLine = PO_OneLine & "," & """" & """"   '採番用手形機関区分
            PO_OneLine = PO_OneLine & ",""" & Replace(PI_SiwakeRec.TORISK_NM, """", """""") & """"   '採番用手形機関コード
            PO_OneLine = PO_OneLine & ",""" & Replace(PI_SiwakeRec.BANK_NM, """", """""") & """"     '採番用手形機関部支店コード

            MakeLineString_For_SiwakeTxt = 0

        Catch ex As Exception
            ' Frame 0 is this function, so the message names this module and method after the
            ' exception text.
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

End Module
