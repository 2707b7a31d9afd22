' Loads one payment (D81) and the purchase lines (D31/D32) of the same payee together with their
' match rows (D36), lets the caller copy them, and writes the changed match amounts back in a
' single transaction. Read_ShaData must run first, because the g_ShaHd it fills drives
' GetMikesiZanGak, the query builders behind Read_SirKesiData, the zero-amount rows added by
' Insert_KonKesiData_to_SirKesiArray and the keys written by UpdateDbFromArray. Read_SirKesiData
' turns one ordered result set into a three-level array (header, body, match) and classes each
' body and header as unmatched, partly matched or fully matched. MakeSql_BdKesiKbn and
' MakeSql_HdKesiKbn compute the same kind of status in SQL so rows can be filtered by it. The
' arrays start at index 1 and leave slot 0 unused. The Integer functions return 0 on success and
' -255 with PO_ErrMsg on failure, with a few other codes for not-found and lock cases.
Imports System.Text
Imports GrapeCity.Win.Editors
Imports MiteRio.FK01
Imports MiteRio.FKCom
Imports MiteRio.FKDef

Module MDL_D36_001

#Region "Const & Enum & Public variables"
    ''' <summary>
    ''' Data-access object for the payment tables. UpdateDbFromArray calls its lock, update, insert
    ''' and delete methods, so it must be assigned before that call.
    ''' </summary>
    Public m_clsSha As CLS_D81_Sha

    '起動2次引数
    Public Enum genmStartUpMode As Integer
        AfterAdd = 1 '新規追加後
        AfterEdit = 2 '編集後
    End Enum
    ''' <summary>
    ''' Read by GetMikesiZanGak. Any value other than AfterEdit, including the default 0, keeps the
    ''' current payment inside the totals.
    ''' </summary>
    Public g_nStartUpMode As genmStartUpMode

    Public g_bD36_OkClick As Boolean = False

    'データセット格納用
    Public Structure gtypShaHd
        Dim DATA_NO As Integer '        ''データNo
        Dim DEN_YMD As String '         ''伝票日付
        Dim DEN_NO As Integer '         ''伝票No
        Dim SIHSK_CD As String '        ''支払先コード
        Dim SIRSK_CD As String '        ''仕入先コード
        Dim CNTER As Integer '          ''カウンタ
        Dim GOKEI_KIN As Decimal '      ''合計金額
        Dim M42_SIRSK_NM1 As String '   ''仕入先１
        Dim M42_SIRSK_NM2 As String '   ''仕入先２
        Dim M42_TESUURYO_FL As FKDef.genmTesuuryoFl ''手数料負担区分
        Dim M42_TEGATA_SITE As Integer ''手形サイト
        Dim M42_SIME_TYPE As FKDef.genmSimeType ''締め日タイプ
        Dim M42_SHA_SIM_YMD As String '        ''支払予定日
        Dim M42_SOUSAI_TOKSK_CD As String '        ''相殺取引先コード

        ''' <summary>
        ''' Carry-forward balance date and amount from M64_SIHSK_ZAN. GetMikesiZanGak clears them
        ''' first, leaves them empty and zero when no balance row exists, and uses the date as the
        ''' exclusive lower bound of its totals.
        ''' </summary>
        Dim M64_SHZN_YMD As String
        Dim M64_SHZN_KIN As Decimal

        ''' <summary>
        ''' Resets every field, with the enum fields falling back to Touhou and Tuki, so that a
        ''' not-found read leaves no values from an earlier payment.
        ''' </summary>
        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = "" '支払データを読み込む時に使用されるキー
            Me.CNTER = 0
            Me.GOKEI_KIN = 0
            Me.M42_SIRSK_NM1 = ""
            Me.M42_SIRSK_NM2 = ""
            Me.M42_TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou
            Me.M42_TEGATA_SITE = 0
            Me.M42_SIME_TYPE = FKDef.genmSimeType.Tuki
            Me.M42_SHA_SIM_YMD = ""
            Me.M42_SOUSAI_TOKSK_CD = ""

            Me.M64_SHZN_YMD = ""
            Me.M64_SHZN_KIN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One D36 match row that links a purchase body line to a payment (SHA_DATA_NO). The _Old
    ''' fields keep the amounts as read from the database, while the unsuffixed fields are the
    ''' working values.
    ''' </summary>
    Public Structure gtypSirKesi
        Dim SHA_DATA_NO As Integer '    ''支払データNo
        Dim SHA_DEN_NO As Integer '     ''支払データNoに対応した伝票
        Dim SHA_DEN_YMD As String '     ''支払データNoに対応した伝票
        ''' <summary>
        ''' KESI_KIN is the total matched amount. KAIK_KESI_KIN and MIHA_KESI_KIN are its split,
        ''' which UpdateDbFromArray derives from the line's DENKU_CD and tax-line flag when it
        ''' writes the row.
        ''' </summary>
        Dim KESI_KIN As Decimal
        Dim KAIK_KESI_KIN As Decimal
        Dim MIHA_KESI_KIN As Decimal
        Dim KESI_KIN_Old As Decimal
        Dim KAIK_KESI_KIN_Old As Decimal
        Dim MIHA_KESI_KIN_Old As Decimal

        Public Sub Initialize()
            Me.SHA_DATA_NO = 0
            Me.SHA_DEN_NO = 0
            Me.SHA_DEN_YMD = ""
            Me.KESI_KIN = 0
            Me.KAIK_KESI_KIN = 0
            Me.MIHA_KESI_KIN = 0
            Me.KESI_KIN_Old = 0
            Me.KAIK_KESI_KIN_Old = 0
            Me.MIHA_KESI_KIN_Old = 0
        End Sub
    End Structure
    ''' <summary>
    ''' One purchase body line (D32) with its names, amounts and list of matches. After
    ''' Read_SirKesiData, KesiRui equals KonKesiKin plus OtherKesiKin, because each match row adds
    ''' its KESI_KIN to KesiRui and to exactly one of those two.
    ''' </summary>
    Public Structure gtypSirBd
        Dim MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim ZEIDEN_FL As FKDef.genmZeidenFl
        Dim KAZEI_RM As String '            ''課税区分
        Dim ZEIRIT As Integer '             ''税率
        Dim HIN_CD As String
        Dim HIN_NM1 As String '     ''品名１
        Dim KIKAKU As String '      ''規格
        Dim SUR As Decimal '        ''数量
        Dim TANI_NM As String '     ''単位名
        Dim TANKA As Decimal '      ''単価
        Dim KIN As Decimal '        ''金額
        Dim ZEIOFF As Decimal  '    ''明細計額込区分
        Dim ZEI As Decimal '        ''消費税（外税伝票時のみセット）
        Dim IKKATUZEI As Decimal '         ''明細計金額（税込）（課税区分が一括計上時のみ使用）
        Dim KAIK_IKKATUZEI As Decimal '   ''明細計金額（税込）（課税区分が一括計上+買掛時のみ使用）
        Dim MIHA_IKKATUZEI As Decimal '    ''明細計金額（税込）（課税区分が一括計上+未払時のみ使用）

        '変換後
        Dim MeiKin As Decimal '            ''変換後の明細金額
        Dim KonKesiKin As Decimal '         ''今回消込金額（D36_SIR_KESI.SHA_DATA_NO＝消込先支払データNo の消込金額)
        Dim OtherKesiKin As Decimal '       ''その他消込金額　（D36_SIR_KESI.SHA_DATA_NO⇔消込先支払データNo の消込金額）
        Dim OtherKaikKesiKin As Decimal '       ''その他消込金額　（D36_SIR_KESI.SHA_DATA_NO⇔消込先支払データNo の消込金額）
        Dim OtherMihaKesiKin As Decimal '       ''その他消込金額　（D36_SIR_KESI.SHA_DATA_NO⇔消込先支払データNo の消込金額）
        Dim KesiRui As Decimal '            ''消込累計金額
        ''' <summary>
        ''' Set by the last pass of Read_SirKesiData by comparing KesiRui with MeiKin. When it is
        ''' All, UpdateDbFromArray writes the full remaining split amounts instead of splitting the
        ''' entered amount.
        ''' </summary>
        Dim KesiKbn As genmKesiKbn '             ''消込区分
        ''' <summary>
        ''' UpdateDbFromArray writes a body only when this flag and its header's HenkoFlg are both
        ''' set; a change is saved only when both are raised.
        ''' </summary>
        Dim HenkoFlg As Boolean '           ''入力内容の変更フラグ(行追加、削除、書込み時のキー編集含む)

        ''' <summary>
        ''' Match rows kept in order of payment slip date and then payment data number, starting at
        ''' index 1.
        ''' </summary>
        Dim SirKesi() As gtypSirKesi
        ''' <summary>
        ''' Index of the match row for g_ShaHd.DATA_NO, where 0 means none was read.
        ''' Read_SirKesiData then inserts a zero-amount row, so every body ends with an index of at
        ''' least 1. UpdateDbFromArray relies on this to take the payment data number for the row it
        ''' writes or deletes.
        ''' </summary>
        Dim ShaHitIdx_in_SirKesi As Integer    ''消込先支払データNoと一致するSirKesi配列のIndex

        Public Sub Initialize()
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.DENKU_RM = ""
            Me.ZEIDEN_FL = FKDef.genmZeidenFl.NrmLine
            Me.KAZEI_RM = ""
            Me.ZEIRIT = 0
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.KAIK_IKKATUZEI = 0
            Me.MIHA_IKKATUZEI = 0
            Me.MeiKin = 0
            Me.KonKesiKin = 0
            Me.OtherKesiKin = 0
            Me.OtherKaikKesiKin = 0
            Me.OtherMihaKesiKin = 0
            Me.KesiRui = 0
            Me.KesiKbn = genmKesiKbn.Mi
            Me.HenkoFlg = False

            ' Bound 0 leaves one unused slot, so real rows start at 1 and Length - 1 is their
            ' count. ReDim creates a new array rather than clearing one that a copied structure
            ' may still share.
            ReDim Me.SirKesi(0)

            Me.ShaHitIdx_in_SirKesi = 0
        End Sub
    End Structure
    ''' <summary>
    ''' One purchase header (D31) with master names, the order header's counter and totals over its
    ''' bodies. DenKin is the sum of body MeiKin values. KonKesiKin, the Other sums and KesiRui are
    ''' sums of the same-named body values, added up while reading.
    ''' </summary>
    Public Structure gtypSirHd
        Dim DATA_NO As Integer '             ''データNo
        Dim DEN_YMD As String '             ''伝票日付
        Dim DEN_NO As Integer '             ''伝票№
        Dim SIRSK_CD As String '            ''仕入先コード
        Dim SIRSK_NM1 As String '           ''仕入先名１
        Dim SIRSK_NM2 As String '           ''仕入先名２
        Dim SIRSK_RM As String '           ''仕入先略称
        Dim GENKAKE_FL As FKDef.genmGenKakeFl '      ''現金・掛区分
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl '     ''自動税計算区分
        Dim HDATA_NO As Integer '            ''発注データNo
        Dim HTU_NO As String '         ''発注№
        Dim TAN_CD As String '         ''担当者コード
        Dim TAN_RM As String '         ''担当者名称
        ''' <summary>
        ''' Holds the value after conversion by Com06.Com06_99toDD, not the stored database form.
        ''' </summary>
        Dim SIME_YMD As String '           ''伝票日付(和暦)
        Dim KEIJO_FL As FKDef.genmKeijoFl '    ''計上フラグ
        Dim DEN_FL As Integer '        ''伝票区分
        Dim TENSO_FL As FKDef.genmTensoFl '        ''転送フラグ
        Dim SIH_FL As Integer '        ''処理フラグ
        Dim CNTER As Integer '         ''カウンタ
        ''' <summary>
        ''' Counter of the linked order header D21. It is -1 when no order record joins, because of
        ''' the ISNULL in MakeSqlRead.
        ''' </summary>
        Dim CNTER_Htu As Integer
        Dim DenKin As Decimal
        Dim KonKesiKin As Decimal
        Dim OtherKesiKin As Decimal
        Dim OtherKaikKesiKin As Decimal
        Dim OtherMihaKesiKin As Decimal
        Dim KesiRui As Decimal
        Dim KesiKbn As genmKesiKbn
        Dim HenkoFlg As Boolean

        Dim SirBd() As gtypSirBd

        Public Sub Initialize()
            Me.DATA_NO = 0
            Me.DEN_YMD = ""
            Me.DEN_NO = 0
            Me.SIRSK_CD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.SIRSK_RM = ""
            Me.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.TAN_CD = ""
            Me.TAN_RM = ""
            Me.SIME_YMD = ""
            Me.KEIJO_FL = FKDef.genmKeijoFl.Mi
            Me.DEN_FL = 0
            Me.TENSO_FL = FKDef.genmTensoFl.Mi
            Me.SIH_FL = 0
            Me.CNTER = 0
            Me.CNTER_Htu = 0
            Me.DenKin = 0
            Me.KonKesiKin = 0
            Me.OtherKesiKin = 0
            Me.OtherKaikKesiKin = 0
            Me.OtherMihaKesiKin = 0
            Me.KesiRui = 0
            Me.KesiKbn = genmKesiKbn.Mi
            Me.HenkoFlg = False

            ' Body lines start at index 1; slot 0 stays unused.
            ReDim Me.SirBd(0)
        End Sub
    End Structure

    'データ読込み条件格納用
    Public Structure gtypReadJoken
        Dim KesiKbn_Mi As Boolean '     ''消込区分(未消込
        Dim KesiKbn_Itibu As Boolean '  ''消込区分(一部消込)
        Dim KesiKbn_All As Boolean '    ''消込区分(全額消込)
        Dim SirYmd_Fr As String '   ''仕入日付FROM
        Dim SirYmd_To As String '   ''仕入日付TO
        Dim SimeYmd_Fr As String '   ''締め日付FROM
        Dim SimeYmd_To As String '   ''締め日付TO
        Dim ShznYmd As String

        Public Sub Initialize()
            Me.KesiKbn_Mi = False
            Me.KesiKbn_Itibu = False
            Me.KesiKbn_All = False
            Me.SirYmd_Fr = ""
            Me.SirYmd_To = ""
            Me.SimeYmd_Fr = ""
            Me.SimeYmd_To = ""
            Me.ShznYmd = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Shared state filled by Read_ShaData and read by every query builder and by
    ''' UpdateDbFromArray, so it must describe the current payment before those run.
    ''' </summary>
    Public g_ShaHd As gtypShaHd
    Public g_SirHd As gtypSirHd
    Public g_SirBd As gtypSirBd
    ''' <summary>
    ''' These values are summed as integers. A header is fully matched only when its bodies' values
    ''' add up to body count × All (2), and unmatched only when they add up to 0. The same rule is
    ''' used in Read_SirKesiData and in MakeSql_HdKesiKbn.
    ''' </summary>
    Public Enum genmKesiKbn As Integer
        Mi = 0 '                    ''消込区分(未消込)
        Itibu = 1 '                 ''消込区分(一部消込)
        All = 2 '                   ''消込区分(全額消込)
    End Enum
#End Region


    ''' <summary>
    ''' Loads one payment header and its supplier master row for the current company into g_ShaHd,
    ''' using only the first returned row. Returns 0 on success and 15 when the inner join yields no
    ''' row, which includes a missing supplier master. Any other failure returns -255 with
    ''' PO_ErrMsg.
    ''' </summary>
    Public Function Read_ShaData(ByVal PI_ShaDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        '   機能　：支払データを読込む
        Dim wkSQL As New StringBuilder
        Dim wkErr As Com01Def.Com01Err
        Dim WK_DsShiKno As DataSet = Nothing
        ' -255 remains the result on every exit other than success and not-found, including
        ' exceptions.
        Read_ShaData = -255 '伝票No外部未定

        Try
            PO_ErrMsg = ""

            ' Cleared before the query, so a not-found or failed query leaves empty fields instead
            ' of the previous payment's values.
            g_ShaHd.Initialize()

            '読み込み（取引先マスタ、仕入先マスタ）
            wkSQL.Length = 0
            wkSQL.AppendLine("SELECT ")
            wkSQL.AppendLine(" D81.DATA_NO, D81.DEN_YMD, D81.DEN_NO, ")
            wkSQL.AppendLine(" D81.SIHSK_CD, D81.SIRSK_CD, D81.TOTAL_KIN, D81.CNTER, ")
            wkSQL.AppendLine(" M42.SIRSK_NM1, M42.SIRSK_NM2, ")
            wkSQL.AppendLine(" M42.TESUURYO_FL, M42.TEGATA_SITE, ")
            wkSQL.AppendLine(" M42.SIME_TYPE, M42.SHA_SIM_YMD, ")
            wkSQL.AppendLine(" M42.SOUSAI_TOKSK_CD ")
            wkSQL.AppendLine("FROM ")
            wkSQL.AppendLine(" D81_SHA_HD AS D81 ")
            wkSQL.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
            wkSQL.AppendLine("  (D81.KAISYA_CD = M42.KAISYA_CD AND ")
            wkSQL.AppendLine("   D81.SIRSK_CD = M42.SIRSK_CD) ")
            wkSQL.AppendLine("WHERE ")
            ' The data number is an Integer and is concatenated as it is; string values go through
            ' EscSql.
            wkSQL.AppendLine(" D81.DATA_NO = " & PI_ShaDataNo & " AND ")
            wkSQL.AppendLine(" D81.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            WK_DsShiKno = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL.ToString(), WK_DsShiKno, "")
            If wkErr <> Com01Def.Com01Err.Ok Then
                If wkErr = Com01Def.Com01Err.Inv Then '件数件数が取得出来ない場合（該当なし）
                    ' An Inv result from ExecuteAdapter is treated as an empty result: code 15
                    ' with PO_ErrMsg left empty.
                    Read_ShaData = 15
                    Exit Function
                Else
                    PO_ErrMsg = "支払データ、仕入先マスタの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            With g_ShaHd

                ' A DBNull in any of these columns makes CType throw. The Catch turns that into
                ' PO_ErrMsg and the result -255, and fields assigned before the failing one keep
                ' their new values.
                .DATA_NO = CType(WK_DsShiKno.Tables(0).Rows(0).Item("DATA_NO"), Integer)
                .DEN_YMD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("DEN_YMD"), String).Trim
                .DEN_NO = CType(WK_DsShiKno.Tables(0).Rows(0).Item("DEN_NO"), Integer)
                .SIHSK_CD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SIHSK_CD"), String).Trim
                .SIRSK_CD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SIRSK_CD"), String).Trim
                .CNTER = CType(WK_DsShiKno.Tables(0).Rows(0).Item("CNTER"), Integer)
                .GOKEI_KIN = CType(WK_DsShiKno.Tables(0).Rows(0).Item("TOTAL_KIN"), Decimal)
                .M42_SIRSK_NM1 = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SIRSK_NM1"), String).Trim
                .M42_SIRSK_NM2 = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SIRSK_NM2"), String).Trim
                .M42_TESUURYO_FL = CType(WK_DsShiKno.Tables(0).Rows(0).Item("TESUURYO_FL"), FKDef.genmTesuuryoFl)
                .M42_TEGATA_SITE = CType(WK_DsShiKno.Tables(0).Rows(0).Item("TEGATA_SITE"), Integer)
                .M42_SIME_TYPE = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SIME_TYPE"), FKDef.genmSimeType)
                .M42_SHA_SIM_YMD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SHA_SIM_YMD"), String).Trim
                .M42_SOUSAI_TOKSK_CD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SOUSAI_TOKSK_CD"), String).Trim

            End With

            Read_ShaData = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message holds the
            ' exception text followed by the module and method names.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            ' Errors during disposal are swallowed, so they cannot replace the result or message
            ' already set.
            Try
                If WK_DsShiKno IsNot Nothing Then
                    WK_DsShiKno.Dispose()
                    WK_DsShiKno = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Computes the payee's outstanding amount not yet matched. It takes payment detail amounts
    ''' after the carry-forward date, subtracts matched amounts on those payments, then subtracts
    ''' the carry-forward balance. Returns 0 both on success and when a query yields no row, so
    ''' PO_Kin = 0 alone does not tell the two apart. Any other failure returns -255 with PO_ErrMsg.
    ''' </summary>
    Public Function GetMikesiZanGak(ByVal PI_SihskCd As String, ByVal PI_KjnYmd As String, ByRef PO_Kin As Decimal, ByRef PO_ErrMsg As String) As Integer
        '   機能　：未消込残金額計算
        Dim wkSQL As New StringBuilder
        Dim wkErr As Com01Def.Com01Err
        Dim WK_DsShiKno As DataSet = Nothing
        Dim WK_MikesiKin As Decimal
        Dim WK_KesiKin As Decimal
        GetMikesiZanGak = -255 '伝票No外部未定

        Try
            PO_Kin = 0
            PO_ErrMsg = ""
            ' Cleared first, so a payee without a balance row leaves an empty date and a zero
            ' amount in g_ShaHd.
            g_ShaHd.M64_SHZN_YMD = ""
            g_ShaHd.M64_SHZN_KIN = 0

            '取引先残高ファイルより前月残を取得する
            wkSQL.Length = 0
            wkSQL.AppendLine("SELECT ")
            wkSQL.AppendLine(" ST_SHZN_YMD, ")
            wkSQL.AppendLine(" ST_SHZN_KIN ")
            wkSQL.AppendLine("FROM ")
            wkSQL.AppendLine(" M64_SIHSK_ZAN ")
            wkSQL.AppendLine("WHERE ")
            wkSQL.AppendLine(" SIHSK_CD = '" & EscSql(PI_SihskCd) & "' AND ")
            wkSQL.AppendLine(" KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            WK_DsShiKno = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL.ToString(), WK_DsShiKno, "")
            If wkErr <> Com01Def.Com01Err.Ok Then
                If wkErr = Com01Def.Com01Err.Inv Then '件数件数が取得出来ない場合（該当なし）
                    ' No balance row ends the calculation early, with PO_Kin still 0 and the
                    ' success code 0.
                    GetMikesiZanGak = 0
                    Exit Function
                Else
                    PO_ErrMsg = "支払先残高ファイルの読み込みに失敗しました"
                    Exit Function
                End If
            End If
            g_ShaHd.M64_SHZN_YMD = CType(WK_DsShiKno.Tables(0).Rows(0).Item("ST_SHZN_YMD"), String).Trim
            g_ShaHd.M64_SHZN_KIN = CType(WK_DsShiKno.Tables(0).Rows(0).Item("ST_SHZN_KIN"), Decimal)

            '読み込み（支払データ）
            wkSQL.Length = 0
            wkSQL.AppendLine("SELECT ")
            wkSQL.AppendLine(" ISNULL((SUM(D82.KIN)), 0) AS SHA_KIN ")
            wkSQL.AppendLine("FROM ")
            wkSQL.AppendLine(" D81_SHA_HD AS D81  ")
            wkSQL.AppendLine(" LEFT JOIN D82_SHA_BD AS D82 ON ")
            wkSQL.AppendLine("  D82.DATA_NO = D81.DATA_NO AND ")
            wkSQL.AppendLine("  D82.KAISYA_CD = '" & EscSql(gstrKaiCd) & "'")
            wkSQL.AppendLine("WHERE ")
            wkSQL.AppendLine(" D81.SIHSK_CD = '" & EscSql(PI_SihskCd) & "' AND ")
            ' Payment headers whose SHADEN_SYU_FL is 1, and detail lines whose DENKU_CD is '311'
            ' or '381', are left out of the payment total.
            wkSQL.AppendLine(" D81.SHADEN_SYU_FL <> " & 1 & " AND ")
            wkSQL.AppendLine(" D82.DENKU_CD <> '311' AND ")
            wkSQL.AppendLine(" D82.DENKU_CD <> '381' AND ")
            ' Only payments dated after the carry-forward date are summed.
            wkSQL.AppendLine(" D81.DEN_YMD > '" & EscSql(g_ShaHd.M64_SHZN_YMD) & "' AND ")
            ' A blank PI_KjnYmd drops the upper bound. Otherwise the bound is exclusive, so
            ' payments dated on the reference date itself are not counted.
            If PI_KjnYmd.Trim <> "" Then
                wkSQL.AppendLine(" D81.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If

            ' When an existing payment is being edited, its own amounts are excluded. This reads
            ' g_ShaHd.DATA_NO, so Read_ShaData must have run first.
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                wkSQL.AppendLine(" D81.DATA_NO <> " & g_ShaHd.DATA_NO & " AND ")
            End If
            wkSQL.AppendLine(" D81.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            WK_DsShiKno = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL.ToString(), WK_DsShiKno, "")
            If wkErr <> Com01Def.Com01Err.Ok Then
                If wkErr = Com01Def.Com01Err.Inv Then '件数件数が取得出来ない場合（該当なし）
                    GetMikesiZanGak = 0
                    Exit Function
                Else
                    PO_ErrMsg = "支払データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If
            ' ISNULL(SUM(...), 0) without GROUP BY always yields exactly one row, so an empty
            ' match gives 0 rather than a missing row.
            WK_MikesiKin = CType(WK_DsShiKno.Tables(0).Rows(0).Item("SHA_KIN"), Decimal)

            '読み込み（仕入消込データ）
            wkSQL.Length = 0
            wkSQL.AppendLine("SELECT ")
            wkSQL.AppendLine("  ISNULL((SUM(D36.KESI_KIN)), 0) AS KESI_KIN  ")
            wkSQL.AppendLine("FROM ")
            wkSQL.AppendLine(" D81_SHA_HD AS D81  ")
            ' Matched amounts are gathered through D36 rows whose SHA_DATA_NO points at the
            ' payee's payments. They are joined to the purchase header so its DEN_YMD can be
            ' bounded too.
            wkSQL.AppendLine(" LEFT JOIN D36_SIR_KESI AS D36 ON  ")
            wkSQL.AppendLine("  D36.SHA_DATA_NO= D81.DATA_NO AND ")
            wkSQL.AppendLine("  D36.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            wkSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS D31 ON  ")
            wkSQL.AppendLine("  D31.DATA_NO = D36.DATA_NO AND ")
            wkSQL.AppendLine("  D31.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            wkSQL.AppendLine("WHERE ")
            wkSQL.AppendLine(" D81.SIHSK_CD = '" & EscSql(PI_SihskCd) & "' AND ")
            ' Both the purchase date and the payment date must fall after the carry-forward date.
            ' The remaining payment-side filters repeat those of the previous query, apart from
            ' the DENKU_CD exclusions.
            wkSQL.AppendLine(" D31.DEN_YMD > '" & EscSql(g_ShaHd.M64_SHZN_YMD) & "' AND ")
            wkSQL.AppendLine(" D81.SHADEN_SYU_FL <> " & 1 & " AND ")
            wkSQL.AppendLine(" D81.DEN_YMD > '" & EscSql(g_ShaHd.M64_SHZN_YMD) & "' AND ")
            If PI_KjnYmd.Trim <> "" Then
                wkSQL.AppendLine(" D81.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                wkSQL.AppendLine(" D81.DATA_NO <> " & g_ShaHd.DATA_NO & " AND ")
            End If
            wkSQL.AppendLine(" D81.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            WK_DsShiKno = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL.ToString(), WK_DsShiKno, "")
            If wkErr <> Com01Def.Com01Err.Ok Then
                If wkErr = Com01Def.Com01Err.Inv Then '件数件数が取得出来ない場合（該当なし）
                    GetMikesiZanGak = 0
                    Exit Function
                Else
                    PO_ErrMsg = "消込データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            WK_KesiKin = CType(WK_DsShiKno.Tables(0).Rows(0).Item("KESI_KIN"), Decimal)


            ' Example: payment details of 120000, matches of 70000 and a carry-forward balance of
            ' 10000 give PO_Kin = 120000 - 70000 - 10000 = 40000.
            With WK_DsShiKno.Tables(0).Rows(0)

                '未消込残額
                PO_Kin = WK_MikesiKin - WK_KesiKin - g_ShaHd.M64_SHZN_KIN


            End With

            GetMikesiZanGak = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            Try
                If WK_DsShiKno IsNot Nothing Then
                    WK_DsShiKno.Dispose()
                    WK_DsShiKno = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Reads the purchase lines of the loaded payment's payee that pass PI_ReadJoken, plus every
    ''' purchase already matched to this payment, into PO_SirHd with one element per header. Each
    ''' element holds nested body and match arrays starting at index 1. Afterwards it gives every
    ''' body a match row for the current payment, sums DenKin, and sets the status of each body and
    ''' header. Returns 0, 15 when nothing is found, or -255 with PO_ErrMsg; after a failure
    ''' PO_SirHd may be partly filled.
    ''' </summary>
    Public Function Read_SirKesiData(ByVal PI_ReadJoken As gtypReadJoken, _
                                     ByRef PO_SirHd() As gtypSirHd, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim wkErr As Com01Def.Com01Err
        Dim wkSQL As String
        Dim WK_DsShiKiNo As DataSet = Nothing

        ' Short.MinValue works as a 'no previous key' marker, so the first row always opens a new
        ' header and a new body.
        Dim wkPreDataNo As Integer = Short.MinValue
        Dim wkPreMeiSeq As Integer = Short.MinValue
        Dim wkSirHdIdx As Integer = 0
        Dim wkSirBdIdx As Integer = 0
        Dim wkSirKesiIdx As Integer = 0
        ' Sum of the body status values of one header, compared with the body count in the last
        ' pass.
        Dim wkKesiRui As Integer

        Read_SirKesiData = -255

        Try
            PO_ErrMsg = ""
            ' Slot 0 is unused, so an empty result leaves PO_SirHd with Length 1.
            ReDim PO_SirHd(0)

            ' The SQL reads the payee and payment data number from g_ShaHd, so Read_ShaData must
            ' have filled it first.
            wkSQL = MakeSqlRead(PI_ReadJoken)

            '読み込み
            WK_DsShiKiNo = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL, WK_DsShiKiNo, "")
            If wkErr <> Com01Def.Com01Err.Ok Then
                If wkErr = Com01Def.Com01Err.Inv Then '件数件数が取得出来ない場合（該当なし）
                    Read_SirKesiData = 15
                    Exit Function
                Else
                    PO_ErrMsg = "仕入データ、仕入消込データの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            'データセットから配列に取り込み
            For wkDSIdx = 0 To WK_DsShiKiNo.Tables(0).Rows.Count - 1

                With WK_DsShiKiNo.Tables(0).Rows(wkDSIdx)
                    '仕入データヘッダ行の処理
                    If CType(.Item("DATA_NO"), Integer) <> wkPreDataNo Then
                        wkSirHdIdx += 1
                        ReDim Preserve PO_SirHd(wkSirHdIdx)

                        '新しい配列要素へデータ格納（各配列要素へは前回の値が残っているため初期化すること）
                        With PO_SirHd(wkSirHdIdx)
                            ' Initialize also zeroes the sums that the match rows below add into,
                            ' so each header's totals start from zero.
                            .Initialize()
                            .DATA_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DATA_NO"), Integer)
                            .DEN_YMD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DEN_YMD"), String).Trim
                            .DEN_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DEN_NO"), Integer)
                            .SIRSK_CD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIRSK_CD"), String).Trim
                            .SIRSK_NM1 = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIRSK_NM1"), String).Trim
                            .SIRSK_NM2 = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIRSK_NM2"), String).Trim
                            .SIRSK_RM = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIRSK_RM"), String).Trim
                            .GENKAKE_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
                            .TAX_PROC_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                            .HDATA_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("HDATA_NO"), Integer)
                            .HTU_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("HTU_NO"), String).Trim
                            .TAN_CD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TAN_CD"), String).Trim
                            .TAN_RM = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TAN_RM"), String).Trim
                            .SIME_YMD = Com06.Com06_99toDD(CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIME_YMD"), String).Trim)
                            .KEIJO_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KEIJO_FL"), FKDef.genmKeijoFl)
                            .DEN_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DEN_FL"), Integer)
                            .TENSO_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TENSO_FL"), FKDef.genmTensoFl)
                            .SIH_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SIH_FL"), Integer)
                            .CNTER = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("CNTER"), Integer)
                            .CNTER_Htu = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("CNTER_Htu"), Integer)
                        End With

                        '制御項目
                        wkPreDataNo = CType(.Item("DATA_NO"), Integer)
                        ' The body and match indexes restart and the previous MEI_SEQ is reset, so
                        ' a first MEI_SEQ equal to the last one of the previous header still opens
                        ' a new body.
                        wkSirBdIdx = 0
                        wkPreMeiSeq = Short.MinValue
                        wkSirKesiIdx = 0
                    End If

                    '仕入データボディ行の処理
                    If CType(.Item("MEI_SEQ"), Integer) <> wkPreMeiSeq Then
                        ' Body indexes count from 1 within each header.
                        wkSirBdIdx += 1
                        ReDim Preserve PO_SirHd(wkSirHdIdx).SirBd(wkSirBdIdx)

                        '新しい配列要素へデータ格納（各配列要素へは前回の値が残っているため初期化すること）
                        With PO_SirHd(wkSirHdIdx).SirBd(wkSirBdIdx)
                            ' Clears KonKesiKin, the Other sums, KesiRui and ShaHitIdx_in_SirKesi
                            ' before this body's match rows add into them.
                            .Initialize()
                            .MEI_SEQ = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("MEI_SEQ"), Integer)
                            .LINE_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("LINE_NO"), Integer)
                            .DENKU_CD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DENKU_CD"), String).Trim
                            .DENKU_RM = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("DENKU_RM"), String).Trim
                            .ZEIDEN_FL = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("ZEIDEN_FL"), FKDef.genmZeidenFl)
                            ' A body whose tax category has no M01 row (KAZEI_RM is null from the
                            ' left join) stops the whole read with a message and the result -255.
                            ' Headers already built stay in PO_SirHd.
                            If WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KAZEI_RM") Is DBNull.Value Then
                                'データ不整合により課税区分が空白の場合は消込中止
                                PO_ErrMsg = "消込対象となる仕入伝票の中に課税区分が空白の明細があるため" & vbCrLf & _
                                            "消込処理を行えません"
                                Exit Function
                            Else
                                .KAZEI_RM = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KAZEI_RM"), String).Trim
                            End If
                            .ZEIRIT = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("ZEIRIT"), Integer)
                            .HIN_CD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("HIN_CD"), String).Trim
                            .HIN_NM1 = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("HIN_NM1"), String).Trim
                            .KIKAKU = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KIKAKU"), String).Trim
                            .SUR = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SUR"), Decimal)
                            .TANI_NM = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TANI_NM"), String).Trim
                            .TANKA = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("TANKA"), Decimal)
                            .KIN = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KIN"), Decimal)
                            .ZEIOFF = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("ZEIOFF"), Decimal)
                            .ZEI = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("ZEI"), Decimal)
                            .IKKATUZEI = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("IKKATUZEI"), Decimal)
                            .KAIK_IKKATUZEI = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KAIK_IKKATUZEI"), Decimal)
                            .MIHA_IKKATUZEI = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("MIHA_IKKATUZEI"), Decimal)
                            ' Chooses the amount that matches are compared with. Compare
                            ' MakeSql_BdKesiKbn, which picks the same IKKATUZEI columns per
                            ' DENKU_CD when it computes body status in SQL.
                            If .ZEIDEN_FL = FKDef.genmZeidenFl.ZeiLine Then
                                '一括計上伝票（２行品目）
                                Select Case .DENKU_CD
                                    Case "995"  '買掛金（一括計上）
                                        .MeiKin = .KAIK_IKKATUZEI
                                    Case "997"  '未払金（一括計上）
                                        .MeiKin = .MIHA_IKKATUZEI
                                    Case Else   '一括計上の相手科目（消費税（一括計上））
                                        .MeiKin = .IKKATUZEI
                                End Select
                            Else
                                '一括計上伝票以外
                                .MeiKin = .KIN
                            End If
                        End With

                        '制御項目
                        wkPreMeiSeq = CType(.Item("MEI_SEQ"), Integer)
                        ' A new body starts its match list at index 1.
                        wkSirKesiIdx = 0
                    End If

                    '仕入消込データ行の処理
                    If CType(.Item("SHA_DATA_NO"), Integer) <> 0 Then

                        '仕入消込データ行がある場合のみ追加処理
                        wkSirKesiIdx += 1
                        ' SHA_DATA_NO is 0 when the body has no D36 row (the ISNULL in
                        ' MakeSqlRead), and such rows add no match. Otherwise the match list grows
                        ' by one.
                        ReDim Preserve PO_SirHd(wkSirHdIdx).SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx)

                        '新しい配列要素へデータ格納（各配列要素へは前回の値が残っているため初期化すること）
                        With PO_SirHd(wkSirHdIdx).SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx)
                            .Initialize()
                            .SHA_DATA_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SHA_DATA_NO"), Integer)
                            .SHA_DEN_NO = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SHA_DEN_NO"), Integer)
                            .SHA_DEN_YMD = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("SHA_DEN_YMD"), String).Trim
                            .KESI_KIN = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KESI_KIN"), Decimal)
                            .KAIK_KESI_KIN = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KAIK_KESI_KIN"), Decimal)
                            .MIHA_KESI_KIN = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("MIHA_KESI_KIN"), Decimal)
                            ' The _Old copies record the amounts as read, and the working fields
                            ' start out equal to them.
                            .KESI_KIN_Old = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KESI_KIN"), Decimal)
                            .KAIK_KESI_KIN_Old = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("KAIK_KESI_KIN"), Decimal)
                            .MIHA_KESI_KIN_Old = CType(WK_DsShiKiNo.Tables(0).Rows(wkDSIdx).Item("MIHA_KESI_KIN"), Decimal)
                        End With

                        '消込区分、消込有無の再設定（当画面によるものは除外）
                        With PO_SirHd(wkSirHdIdx)
                            ' Matches of the current payment (g_ShaHd.DATA_NO) add to KonKesiKin
                            ' on both header and body and record ShaHitIdx_in_SirKesi. Matches of
                            ' all other payments go to the Other sums.
                            If .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).SHA_DATA_NO = g_ShaHd.DATA_NO Then
                                'この消込の場合（取り出して編集する為）
                                '当仕入残額算出（他の消込を除外している）
                                .KonKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN

                                '当明細残額算出（他の消込を除外している）
                                .SirBd(wkSirBdIdx).KonKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN

                                '当支払との消込があることの記録
                                .SirBd(wkSirBdIdx).ShaHitIdx_in_SirKesi = wkSirKesiIdx
                            Else
                                'この消込以外の場合（仕入残額から除く為等）
                                .OtherKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN
                                ' Only other payments' matches feed the KAIK and MIHA split sums.
                                ' UpdateDbFromArray subtracts these when a line is written as
                                ' fully matched.
                                .OtherKaikKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KAIK_KESI_KIN
                                .OtherMihaKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).MIHA_KESI_KIN
                                .SirBd(wkSirBdIdx).OtherKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN
                                .SirBd(wkSirBdIdx).OtherKaikKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KAIK_KESI_KIN
                                .SirBd(wkSirBdIdx).OtherMihaKesiKin += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).MIHA_KESI_KIN
                            End If

                            '消込累計額算出（借方科目用）（当消込分の除外は当プログラムによるもの、他の消込分は消込済によるもの）
                            .KesiRui += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN
                            ' KesiRui counts every match, so after the loop it equals KonKesiKin +
                            ' OtherKesiKin at both levels.
                            .SirBd(wkSirBdIdx).KesiRui += .SirBd(wkSirBdIdx).SirKesi(wkSirKesiIdx).KESI_KIN
                        End With
                    End If

                End With

            Next

            '消込区分、消込有無の再設定（当画面によるものは除外）
            For wkI = 1 To PO_SirHd.Length - 1

                ' Second pass: each body without a match for the current payment gets a
                ' zero-amount row, so edits and UpdateDbFromArray always find a row at
                ' ShaHitIdx_in_SirKesi.
                With PO_SirHd(wkI)

                    For wkJ = 1 To .SirBd.Length - 1

                        With .SirBd(wkJ)
                            ' The new row is inserted in payment-date order, and
                            ' ShaHitIdx_in_SirKesi receives its position through the ByRef
                            ' argument.
                            If .ShaHitIdx_in_SirKesi = 0 Then
                                'この消込以外の明細がある場合、当消込がない場合は見かけ上の消込データ行を挿入する
                                If Insert_KonKesiData_to_SirKesiArray(.SirKesi, .ShaHitIdx_in_SirKesi, PO_ErrMsg) <> 0 Then
                                    Exit Function
                                End If
                            End If
                        End With

                    Next

                End With

            Next

            ' Third pass. DenKin and the statuses are set only after all match rows of every
            ' header are in place.
            For wkI = 1 To PO_SirHd.Length - 1

                With PO_SirHd(wkI)
                    ' Reset for each header. DenKin needs no reset, because Initialize cleared it
                    ' when the header was created.
                    wkKesiRui = 0

                    For wkJ = 1 To .SirBd.Length - 1

                        .DenKin += .SirBd(wkJ).MeiKin

                        With .SirBd(wkJ)
                            ' All is tested first, so a line with MeiKin 0 and no matches counts
                            ' as fully matched. Example: MeiKin 5000 gives All at KesiRui 5000, Mi
                            ' at 0 and Itibu at 3000.
                            If .KesiRui = .MeiKin Then
                                .KesiKbn = genmKesiKbn.All
                            ElseIf .KesiRui = 0 Then
                                .KesiKbn = genmKesiKbn.Mi
                            Else
                                .KesiKbn = genmKesiKbn.Itibu
                            End If

                            wkKesiRui += .KesiKbn
                        End With

                    Next

                    ' Example with three bodies: statuses 2, 2, 2 sum to 6 = 3 × 2, giving All; 0,
                    ' 0, 0 give Mi; 2, 1, 0 sum to 3, giving Itibu. A single body below All keeps
                    ' the header at Itibu.
                    If wkKesiRui = (.SirBd.Length - 1) * genmKesiKbn.All Then
                        .KesiKbn = genmKesiKbn.All
                    ElseIf wkKesiRui = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                    Else
                        .KesiKbn = genmKesiKbn.Itibu
                    End If
                End With

            Next

            Read_SirKesiData = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            Try
                If WK_DsShiKiNo IsNot Nothing Then
                    WK_DsShiKiNo.Dispose()
                    WK_DsShiKiNo = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Inserts a zero-amount match row for g_ShaHd's payment into P_SirKesi, at the place that
    ''' keeps the list ordered by payment slip date and then payment data number. The array grows by
    ''' one element, and the new index is returned through PO_InsertIdx. Returns 0, or -255 with
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function Insert_KonKesiData_to_SirKesiArray(ByRef P_SirKesi() As gtypSirKesi, _
                                                        ByRef PO_InsertIdx As Integer, _
                                                        ByRef PO_ErrMsg As String) As Integer
        '機能：配列に新しい要素を追加する為の処理部品
        'PO_InsertIdx：挿入位置が返ります
        Dim wkI As Integer
        ' The default position is the old Length, one past the last element. It is used when no
        ' existing row sorts after the current payment.
        Dim wkMax As Integer = P_SirKesi.Length
        Insert_KonKesiData_to_SirKesiArray = -255
        Try
            PO_InsertIdx = 0
            PO_ErrMsg = ""

            For wkI = 1 To P_SirKesi.Length - 1
                ' Slip dates are compared as strings, so the order follows date order only when
                ' all values share one fixed-width format. Equal dates are ordered by data number.
                If g_ShaHd.DEN_YMD < P_SirKesi(wkI).SHA_DEN_YMD OrElse _
                    (g_ShaHd.DEN_YMD = P_SirKesi(wkI).SHA_DEN_YMD And _
                     g_ShaHd.DATA_NO < P_SirKesi(wkI).SHA_DATA_NO) Then
                    'この場合、仮挿入の場所を決定
                    wkMax = wkI
                    Exit For

                End If

            Next

            ' Grows by one; the new last index, Length - 1, equals the old Length.
            ReDim Preserve P_SirKesi(P_SirKesi.Length)

            ' Example: rows 1 to 3 (old Length 4), with the first later row at 2, give wkMax 2.
            ' After growth to Length 5, rows 3 and 2 move to 4 and 3, back to front so nothing is
            ' overwritten, and the new row goes to 2. When wkMax equals the old Length nothing
            ' moves.
            If wkMax < P_SirKesi.Length - 1 Then
                'この場合、配列として既に存在した最後のデータの位置以下が押し上げられるため後ろから順に移動
                For wkI = P_SirKesi.Length - 2 To wkMax Step -1
                    P_SirKesi(wkI + 1) = P_SirKesi(wkI)
                Next
            End If

            '仮挿入の処理を行う。
            With P_SirKesi(wkMax)
                ' With every amount at zero, the inserted row adds nothing to KonKesiKin or
                ' KesiRui.
                .Initialize()
                .SHA_DATA_NO = g_ShaHd.DATA_NO
                .SHA_DEN_NO = g_ShaHd.DEN_NO
                .SHA_DEN_YMD = g_ShaHd.DEN_YMD
                .KESI_KIN = 0
                .KAIK_KESI_KIN = 0
                .MIHA_KESI_KIN = 0
                .KESI_KIN_Old = 0
                .KAIK_KESI_KIN_Old = 0
                .MIHA_KESI_KIN_Old = 0
            End With

            PO_InsertIdx = wkMax

            Insert_KonKesiData_to_SirKesiArray = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Builds the main query for Read_SirKesiData. A header-status subquery (SD) is joined to the
    ''' purchase header, body, slip category, matches, payment header and masters, then filtered by
    ''' the requested statuses.
    ''' </summary>
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken) As String
        Dim wkSQL As New StringBuilder
        Dim wkMainWhereClause As String = ""
        Dim wkBodyKesiKbnWhere As String = ""
        Dim wkHeaderKesiKbnWhere As String = ""

        'Sub Selectを作成】
        '抽出対象となる明細行を識別するため、明細単位の消込区分を抽出取得するSELECT文を作成
        '                      呼出元のSELECT文への結合方法の関係で一旦ヘッダ単位の消込区分は取得しない
        '                      消込区分の抽出は件数が多くなると処理効率が悪いため
        'Main Selectで除外条件としての使用するため対象支払データNoのSelectを作成
        If g_ShaHd.DATA_NO <> 0 Then
            wkMainWhereClause = MakeSql_SirDataNoCollection(g_ShaHd.DATA_NO)
        End If
        wkBodyKesiKbnWhere = MakeSql_BdKesiKbn(PI_ReadJoken, wkMainWhereClause)
        ' The header subquery wraps the body subquery, so SD in the main query has one row per
        ' header carrying KESI_KBN.
        wkHeaderKesiKbnWhere = MakeSql_HdKesiKbn(wkBodyKesiKbnWhere)

        'Main Selectを作成
        wkSQL.Length = 0
        wkSQL.AppendLine("SELECT ")

        '仕入データヘッダ情報
        wkSQL.AppendLine(" D31.DATA_NO, D31.DEN_YMD, D31.DEN_NO, D31.SIRSK_CD, ")
        wkSQL.AppendLine(" D31.GENKAKE_FL, D31.TAX_PROC_FL, ")
        wkSQL.AppendLine(" D31.HDATA_NO, D31.HTU_NO, D31.TAN_CD, D31.SIME_YMD, ")
        wkSQL.AppendLine(" D31.KEIJO_FL, D31.DEN_FL, D31.TENSO_FL, D31.SIH_FL, D31.CNTER, ")

        wkSQL.AppendLine(" ISNULL(M42.SIRSK_NM1, '') AS SIRSK_NM1, ")
        wkSQL.AppendLine(" ISNULL(M42.SIRSK_NM2, '') AS SIRSK_NM2, ")
        wkSQL.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")

        wkSQL.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        ' ISNULL defaults let headers without a supplier, staff or order record pass through the
        ' left joins; CNTER_Htu becomes -1 without an order header.
        wkSQL.AppendLine(" ISNULL(D21.CNTER, -1) AS CNTER_Htu, ")

        '仕入データボディ情報
        wkSQL.AppendLine(" D32.MEI_SEQ, D32.LINE_NO, D32.DENKU_CD, D32.HIN_CD, D32.HIN_NM1, D32.KIKAKU, ")
        wkSQL.AppendLine(" D32.SUR, D32.TANI_NM, D32.TANKA, D32.KIN, D32.ZEIOFF, D32.ZEI, D32.IKKATUZEI, ")
        wkSQL.AppendLine(" D32.KAIK_IKKATUZEI, D32.MIHA_IKKATUZEI, ")
        wkSQL.AppendLine(" M01.KAZEI_RM, D32.ZEIRIT, ")
        wkSQL.AppendLine(" C06.DENKU_RM, C06.ZEIDEN_FL, ")

        '仕入データ消込情報
        wkSQL.AppendLine(" ISNULL(D36.SHA_DATA_NO, 0) AS SHA_DATA_NO, ")
        wkSQL.AppendLine(" ISNULL(D36.KESI_KIN, 0) AS KESI_KIN, ")
        wkSQL.AppendLine(" ISNULL(D36.KAIK_KESI_KIN, 0) AS KAIK_KESI_KIN, ")
        wkSQL.AppendLine(" ISNULL(D36.MIHA_KESI_KIN, 0) AS MIHA_KESI_KIN, ")
        wkSQL.AppendLine(" ISNULL(D81.DEN_NO, 0) AS SHA_DEN_NO, ")
        wkSQL.AppendLine(" ISNULL(D81.DEN_YMD, '') AS SHA_DEN_YMD ")

        'FROM句を作成
        wkSQL.AppendLine("FROM ")
        wkSQL.AppendLine(" ( ")
        wkSQL.AppendLine(wkHeaderKesiKbnWhere)
        wkSQL.AppendLine(" ) AS SD ")
        ' Only headers present in SD are read, but each of their bodies whose slip category has
        ' GENKAKE_FL 1 is returned, not only the bodies that passed the subquery filters.
        wkSQL.AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
        wkSQL.AppendLine("  (SD.KAISYA_CD = D31.KAISYA_CD AND ")
        wkSQL.AppendLine("   SD.DATA_NO = D31.DATA_NO) ")
        wkSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
        wkSQL.AppendLine("  (D31.KAISYA_CD = M42.KAISYA_CD AND ")
        wkSQL.AppendLine("   D31.SIRSK_CD = M42.SIRSK_CD) ")
        wkSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        wkSQL.AppendLine("  (D31.KAISYA_CD = M29.KAISYA_CD AND ")
        wkSQL.AppendLine("   D31.TAN_CD = M29.TAN_CD) ")
        wkSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
        wkSQL.AppendLine("  (D31.KAISYA_CD = D21.KAISYA_CD AND ")
        wkSQL.AppendLine("   D31.HDATA_NO = D21.HDATA_NO) ")
        wkSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
        wkSQL.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
        wkSQL.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
        wkSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        wkSQL.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
        wkSQL.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
        wkSQL.AppendLine(" LEFT JOIN D36_SIR_KESI AS D36 ON ")
        wkSQL.AppendLine("  (D32.KAISYA_CD = D36.KAISYA_CD AND ")
        wkSQL.AppendLine("   D32.DATA_NO = D36.DATA_NO AND ")
        wkSQL.AppendLine("   D32.MEI_SEQ = D36.MEI_SEQ) ")
        wkSQL.AppendLine(" LEFT JOIN D81_SHA_HD AS D81 ON ")
        wkSQL.AppendLine("  (D36.KAISYA_CD = D81.KAISYA_CD AND ")
        wkSQL.AppendLine("   D36.SHA_DATA_NO = D81.DATA_NO) ")
        wkSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON")
        wkSQL.AppendLine("   (D32.KAZEI_CD = M01.KAZEI)")


        wkSQL.AppendLine("WHERE ")
        ' With a payment loaded, the WHERE becomes (status filter) OR (purchase already matched to
        ' this payment); the parenthesis opened here groups the first alternative.
        If wkMainWhereClause <> "" Then
            wkSQL.AppendLine(" ( ")
        End If
        ' Status filter on SD.KESI_KBN from the three flags. All three give IS NOT NULL; two flags
        ' exclude the third value with <>; one flag selects its own value with =. Example: Mi and
        ' All set with Itibu clear gives KESI_KBN <> 1.
        wkSQL.AppendLine(" C06.GENKAKE_FL = " & 1 & " AND ")

        '消込区分による指定に必要
        If PI_ReadJoken.KesiKbn_Mi = True Then
            '　未消込がTRUEの時
            If PI_ReadJoken.KesiKbn_Itibu = True Then
                '　一部消込がTRUEの時
                If PI_ReadJoken.KesiKbn_All = True Then
                    '　全額消込がTRUEの時
                    wkSQL.AppendLine(" SD.KESI_KBN IS NOT NULL ")
                Else
                    '　全額消込がFALSEの時
                    wkSQL.AppendLine(" SD.KESI_KBN <> " & CInt(genmKesiKbn.All) & " ")
                End If
            Else

                '　一部消込がFALSEの時
                If PI_ReadJoken.KesiKbn_All = True Then
                    '　全額消込がTRUEの時
                    wkSQL.AppendLine(" SD.KESI_KBN <> " & CInt(genmKesiKbn.Itibu) & " ")
                Else
                    '　全額消込がFALSEの時
                    wkSQL.AppendLine(" SD.KESI_KBN = " & CInt(genmKesiKbn.Mi) & " ")
                End If
            End If
        Else
            '　未消込がFALSEの時
            If PI_ReadJoken.KesiKbn_Itibu = True Then
                '　一部消込がTRUEの時
                If PI_ReadJoken.KesiKbn_All = True Then
                    '　全額消込がTRUEの時
                    wkSQL.AppendLine(" SD.KESI_KBN <> " & CInt(genmKesiKbn.Mi) & " ")
                Else
                    '　全額消込がFALSEの時
                    wkSQL.AppendLine(" SD.KESI_KBN = " & CInt(genmKesiKbn.Itibu) & " ")
                End If
            Else
                '　一部消込がFALSEの時
                If PI_ReadJoken.KesiKbn_All = True Then
                    '　全額消込がTRUEの時
                    wkSQL.AppendLine(" SD.KESI_KBN = " & CInt(genmKesiKbn.All) & " ")
                End If
            End If
        End If

        ' The second alternative returns purchases matched to this payment whatever their status.
        If wkMainWhereClause <> "" Then
            wkSQL.AppendLine(" ) OR ( ")
            '当明細を表示させる為の処理
            wkSQL.AppendLine(" C06.GENKAKE_FL = " & 1 & " AND ")
            wkSQL.AppendLine(" SD.DATA_NO IN ")
            wkSQL.AppendLine(" ( ")
            wkSQL.AppendLine(wkMainWhereClause)
            wkSQL.AppendLine(" ) ")
            wkSQL.AppendLine(" ) ")
        End If

        ' Rows come grouped by header and body, with match rows ordered by payment slip date and
        ' data number. This is the control-break order Read_SirKesiData needs, and the same order
        ' Insert_KonKesiData_to_SirKesiArray keeps.
        wkSQL.AppendLine("ORDER BY ")
        wkSQL.AppendLine(" D31.SIME_YMD, D31.DEN_YMD, D31.DATA_NO, ")
        wkSQL.AppendLine(" D32.LINE_NO, D32.MEI_SEQ, ")
        wkSQL.AppendLine(" D81.DEN_YMD, D36.SHA_DATA_NO ")

        Return wkSQL.ToString()

    End Function

    ''' <summary>
    ''' Builds a grouped query giving each purchase body a MEI_KESI_KBN of All, Mi or Itibu, by
    ''' comparing its summed matches with the body's target amount.
    ''' </summary>
    Private Function MakeSql_BdKesiKbn(ByVal PI_ReadJoken As gtypReadJoken, _
                                       ByVal PI_Sql_SirDataNoCollection As String) As String
        '明細単位の条件（仕入伝票日付、消込区分等）だけで抽出される明細単位の消込区分算出情報取得
        Dim wkSQL As New StringBuilder
        wkSQL.Length = 0

        wkSQL.AppendLine("SELECT ")
        wkSQL.AppendLine(" D31.KAISYA_CD, D31.DATA_NO, D32.MEI_SEQ, ")
        ' When C06.ZEIDEN_FL is 1, the target depends on DENKU_CD. For 995 it compares summed
        ' KAIK_KESI_KIN with KAIK_IKKATUZEI, for 997 summed MIHA_KESI_KIN with MIHA_IKKATUZEI, and
        ' for other codes summed KESI_KIN with IKKATUZEI. Any other ZEIDEN_FL compares summed
        ' KESI_KIN with KIN. Equality is tested before zero, so a zero target with no matches
        ' gives All.
        wkSQL.AppendLine(" (CASE C06.ZEIDEN_FL ")
        wkSQL.AppendLine("   WHEN " & 1 & " THEN ")
        wkSQL.AppendLine("    CASE D32.DENKU_CD ")
        wkSQL.AppendLine("     WHEN '995' THEN ")  '買掛金
        wkSQL.AppendLine("      CASE ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.KAIK_KESI_KIN), 0) = D32.KAIK_IKKATUZEI THEN " & genmKesiKbn.All & " ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.KAIK_KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        wkSQL.AppendLine("       ELSE " & genmKesiKbn.Itibu & " ")
        wkSQL.AppendLine("      END ")
        wkSQL.AppendLine("     WHEN '997' THEN ")  '未払金
        wkSQL.AppendLine("      CASE ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.MIHA_KESI_KIN), 0) = D32.MIHA_IKKATUZEI THEN " & genmKesiKbn.All & " ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.MIHA_KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        wkSQL.AppendLine("       ELSE " & genmKesiKbn.Itibu & " ")
        wkSQL.AppendLine("      END ")
        wkSQL.AppendLine("     ELSE ")             '通常伝票と消費税（一括計上）
        wkSQL.AppendLine("      CASE ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.KESI_KIN), 0) = D32.IKKATUZEI THEN " & genmKesiKbn.All & " ")
        wkSQL.AppendLine("       WHEN ISNULL(SUM(D36.KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        wkSQL.AppendLine("       ELSE " & genmKesiKbn.Itibu & " ")
        wkSQL.AppendLine("      END ")
        wkSQL.AppendLine("    END ")
        wkSQL.AppendLine("   ELSE ")
        wkSQL.AppendLine("    CASE ")
        wkSQL.AppendLine("     WHEN ISNULL(SUM(D36.KESI_KIN), 0) = D32.KIN THEN " & genmKesiKbn.All & " ")
        wkSQL.AppendLine("     WHEN ISNULL(SUM(D36.KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        wkSQL.AppendLine("     ELSE " & genmKesiKbn.Itibu & " ")
        wkSQL.AppendLine("    END ")
        wkSQL.AppendLine("  END) AS MEI_KESI_KBN ")

        wkSQL.AppendLine("FROM ")
        wkSQL.AppendLine(" D31_SIR_HD AS D31 ")
        ' The left joins keep headers without matches, but the WHERE on C06.GENKAKE_FL drops rows
        ' whose slip category does not join.
        wkSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS D32 ON ")
        wkSQL.AppendLine("   D32.DATA_NO = D31.DATA_NO AND ")
        wkSQL.AppendLine("   D32.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        wkSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
        wkSQL.AppendLine("   C06.DENKU_CD = D32.DENKU_CD AND ")
        wkSQL.AppendLine("   C06.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        wkSQL.AppendLine(" LEFT JOIN D36_SIR_KESI AS D36 ON ")
        wkSQL.AppendLine("   D36.DATA_NO = D32.DATA_NO AND ")
        wkSQL.AppendLine("   D36.MEI_SEQ = D32.MEI_SEQ AND ")
        wkSQL.AppendLine("   D36.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        wkSQL.AppendLine("WHERE ")
        ' With a payment loaded, the filter becomes (normal filters) OR (purchase already matched
        ' to this payment), so matched purchases are classified even when they fall outside the
        ' requested range.
        If PI_Sql_SirDataNoCollection <> "" Then
            wkSQL.AppendLine(" ( ")
        End If
        ' Normal filters: the loaded payment's payee, KEIJO_FL 1, GENKAKE_FL 1 on both header and
        ' slip category, optional inclusive date ranges, and SIME_YMD strictly after ShznYmd.
        wkSQL.AppendLine(" D31.SIHSK_CD = '" & EscSql(g_ShaHd.SIHSK_CD.Trim) & "' AND ")
        wkSQL.AppendLine(" D31.KEIJO_FL = " & 1 & " AND ")
        wkSQL.AppendLine(" D31.GENKAKE_FL = " & 1 & " AND ")
        wkSQL.AppendLine(" C06.GENKAKE_FL = " & 1 & " AND ")
        If PI_ReadJoken.SirYmd_Fr.Trim <> "" Then
            wkSQL.AppendLine(" D31.DEN_YMD >= '" & EscSql(PI_ReadJoken.SirYmd_Fr.Trim) & "' AND ")
        End If
        If PI_ReadJoken.SirYmd_To.Trim <> "" Then
            wkSQL.AppendLine(" D31.DEN_YMD <= '" & EscSql(PI_ReadJoken.SirYmd_To.Trim) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_Fr.Trim <> "" Then
            ' Closing-date bounds pass through Com06.Com06_DDto99 before being compared with the
            ' stored SIME_YMD, while Read_SirKesiData passes the stored value through
            ' Com06_99toDD.
            wkSQL.AppendLine(" D31.SIME_YMD >= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_Fr.Trim)) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_To.Trim <> "" Then
            wkSQL.AppendLine(" D31.SIME_YMD <= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_To.Trim)) & "' AND ")
        End If
        wkSQL.AppendLine(" D31.SIME_YMD > '" & EscSql(PI_ReadJoken.ShznYmd) & "' AND ")
        wkSQL.AppendLine(" D31.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        If PI_Sql_SirDataNoCollection <> "" Then
            wkSQL.AppendLine(" ) OR ( ")
            '当明細を表示させる為の処理
            wkSQL.AppendLine(" D31.DATA_NO IN ")
            wkSQL.AppendLine(" ( ")
            wkSQL.AppendLine(PI_Sql_SirDataNoCollection)
            wkSQL.AppendLine(" ) AND ")
            wkSQL.AppendLine(" C06.GENKAKE_FL = " & 1 & " AND ")
            wkSQL.AppendLine(" D31.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")
            wkSQL.AppendLine(" ) ")
        End If

        ' The amount and flag columns are in the grouping so the CASE can refer to them alongside
        ' the SUMs.
        wkSQL.AppendLine("GROUP BY ")
        wkSQL.AppendLine(" D31.KAISYA_CD, D31.DATA_NO, D32.MEI_SEQ, D32.DENKU_CD, ")
        wkSQL.AppendLine(" D32.KIN, D32.IKKATUZEI, D32.KAIK_IKKATUZEI, D32.MIHA_IKKATUZEI, C06.ZEIDEN_FL ")


        Return wkSQL.ToString()

    End Function

    ''' <summary>
    ''' Wraps the body query and folds the body statuses into one per header, using the same rule as
    ''' the last pass of Read_SirKesiData. A sum equal to body count × 2 gives All, a sum of 0 gives
    ''' Mi, and anything else gives Itibu. Example: two bodies with statuses 2 and 1 sum to 3, not
    ''' 4, giving Itibu.
    ''' </summary>
    Private Function MakeSql_HdKesiKbn(ByVal PI_Sql_BdKesiKbn As String) As String
        '前段で抽出される明細単位の消込区分算出情報から伝票単位の消込区分を抽出するSELECTを作成
        Dim wkSQL As New StringBuilder

        wkSQL.Length = 0

        wkSQL.AppendLine("SELECT ")
        wkSQL.AppendLine(" SD.KAISYA_CD, SD.DATA_NO, ")
        wkSQL.AppendLine(" (CASE SUM(SD.MEI_KESI_KBN) ")
        wkSQL.AppendLine("   WHEN COUNT(SD.MEI_SEQ) * " & CInt(genmKesiKbn.All) & " THEN " & genmKesiKbn.All & " ")
        wkSQL.AppendLine("   WHEN 0 THEN " & genmKesiKbn.Mi & " ")
        wkSQL.AppendLine("   ELSE " & genmKesiKbn.Itibu & " ")
        wkSQL.AppendLine("  END) AS KESI_KBN ")
        wkSQL.AppendLine("FROM ")
        wkSQL.AppendLine(" ( ")
        wkSQL.AppendLine(PI_Sql_BdKesiKbn)
        wkSQL.AppendLine(" ) AS SD ")

        wkSQL.AppendLine("GROUP BY ")
        wkSQL.AppendLine(" SD.KAISYA_CD, SD.DATA_NO ")

        Return wkSQL.ToString()

    End Function


    ''' <summary>
    ''' Builds the subquery of distinct purchase DATA_NOs that have any D36 row for the given
    ''' payment in the current company. MakeSqlRead and MakeSql_BdKesiKbn use it inside IN (...)
    ''' clauses.
    ''' </summary>
    Private Function MakeSql_SirDataNoCollection(ByVal PI_ShaDataNo As Integer) As String
        'PI_ShaDataNo:消込先対象となっている支払データNo
        Dim wkSQL As New StringBuilder

        wkSQL.Length = 0
        wkSQL.AppendLine("SELECT ")
        wkSQL.AppendLine(" DISTINCT D36.DATA_NO ")
        wkSQL.AppendLine("FROM ")
        wkSQL.AppendLine(" D36_SIR_KESI AS D36 ")

        wkSQL.AppendLine("WHERE ")
        wkSQL.AppendLine(" D36.SHA_DATA_NO = " & PI_ShaDataNo & " AND ")
        wkSQL.AppendLine(" D36.KAISYA_CD = '" & EscSql(gstrKaiCd) & "' ")

        Return wkSQL.ToString()

    End Function

    ''' <summary>
    ''' Doubles each single quote, so a value such as a'b is embedded as 'a''b' inside a SQL string
    ''' literal. Each string variable placed in these queries goes through it, while numbers are
    ''' concatenated directly.
    ''' </summary>
    Private Function EscSql(ByVal PI_Value As String) As String
        'SQL文字列リテラル用に引用符をエスケープする
        Return Replace(PI_Value, "'", "''")
    End Function

    ''' <summary>
    ''' Copies a header into PO_HdStruct2 with new body and match arrays, so later changes to the
    ''' copy's arrays leave the source untouched. A plain structure assignment would share the
    ''' arrays, because arrays are reference types. Slot 0 of the new arrays holds a default value,
    ''' not an initialized element. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function CopyHdStruct(ByRef PI_HdStruct1 As gtypSirHd, ByRef PO_HdStruct2 As gtypSirHd, ByRef PO_ErrMsg As String) As Integer

        Dim wkI As Integer

        CopyHdStruct = -255

        Try
            PO_ErrMsg = ""

            With PO_HdStruct2
                .Initialize()

                .DATA_NO = PI_HdStruct1.DATA_NO
                .DEN_YMD = PI_HdStruct1.DEN_YMD
                .DEN_NO = PI_HdStruct1.DEN_NO
                .SIRSK_CD = PI_HdStruct1.SIRSK_CD
                .SIRSK_NM1 = PI_HdStruct1.SIRSK_NM1
                .SIRSK_NM2 = PI_HdStruct1.SIRSK_NM2
                .SIRSK_RM = PI_HdStruct1.SIRSK_RM
                .GENKAKE_FL = PI_HdStruct1.GENKAKE_FL
                .TAX_PROC_FL = PI_HdStruct1.TAX_PROC_FL
                .HDATA_NO = PI_HdStruct1.HDATA_NO
                .HTU_NO = PI_HdStruct1.HTU_NO
                .TAN_CD = PI_HdStruct1.TAN_CD
                .TAN_RM = PI_HdStruct1.TAN_RM
                .SIME_YMD = PI_HdStruct1.SIME_YMD
                .KEIJO_FL = PI_HdStruct1.KEIJO_FL
                .DEN_FL = PI_HdStruct1.DEN_FL
                .TENSO_FL = PI_HdStruct1.TENSO_FL
                .SIH_FL = PI_HdStruct1.SIH_FL
                .CNTER = PI_HdStruct1.CNTER
                .CNTER_Htu = PI_HdStruct1.CNTER_Htu
                .DenKin = PI_HdStruct1.DenKin
                .KonKesiKin = PI_HdStruct1.KonKesiKin
                .OtherKesiKin = PI_HdStruct1.OtherKesiKin
                .OtherKaikKesiKin = PI_HdStruct1.OtherKaikKesiKin
                .OtherMihaKesiKin = PI_HdStruct1.OtherMihaKesiKin
                .KesiRui = PI_HdStruct1.KesiRui
                .KesiKbn = PI_HdStruct1.KesiKbn
                .HenkoFlg = PI_HdStruct1.HenkoFlg

                ' Same Length as the source; CopyBdStruct fills the indexes from 1.
                ReDim .SirBd(PI_HdStruct1.SirBd.Length - 1)

            End With

            For wkI = 1 To PI_HdStruct1.SirBd.Length - 1
                ' A failing body copy stops the loop with -255 and its message, leaving the copy
                ' partly filled.
                If CopyBdStruct(PI_HdStruct1.SirBd(wkI), PO_HdStruct2.SirBd(wkI), PO_ErrMsg) <> 0 Then
                    Exit Function
                End If
            Next

            CopyHdStruct = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Copies one body, including ShaHitIdx_in_SirKesi and a new SirKesi array holding every match
    ''' row from index 1, so the copied index still points at the same payment's row.
    ''' </summary>
    Public Function CopyBdStruct(ByRef PI_BdStruct1 As gtypSirBd, ByRef PO_BdStruct2 As gtypSirBd, ByRef PO_ErrMsg As String) As Integer

        Dim wkI As Integer

        CopyBdStruct = -255

        Try
            PO_ErrMsg = ""

            With PO_BdStruct2
                .Initialize()

                .MEI_SEQ = PI_BdStruct1.MEI_SEQ
                .LINE_NO = PI_BdStruct1.LINE_NO
                .DENKU_CD = PI_BdStruct1.DENKU_CD
                .DENKU_RM = PI_BdStruct1.DENKU_RM
                .ZEIDEN_FL = PI_BdStruct1.ZEIDEN_FL
                .KAZEI_RM = PI_BdStruct1.KAZEI_RM
                .ZEIRIT = PI_BdStruct1.ZEIRIT
                .HIN_CD = PI_BdStruct1.HIN_CD
                .HIN_NM1 = PI_BdStruct1.HIN_NM1
                .KIKAKU = PI_BdStruct1.KIKAKU
                .SUR = PI_BdStruct1.SUR
                .TANI_NM = PI_BdStruct1.TANI_NM
                .TANKA = PI_BdStruct1.TANKA
                .KIN = PI_BdStruct1.KIN
                .ZEIOFF = PI_BdStruct1.ZEIOFF
                .ZEI = PI_BdStruct1.ZEI
                .IKKATUZEI = PI_BdStruct1.IKKATUZEI
                .KAIK_IKKATUZEI = PI_BdStruct1.KAIK_IKKATUZEI
                .MIHA_IKKATUZEI = PI_BdStruct1.MIHA_IKKATUZEI
                .MeiKin = PI_BdStruct1.MeiKin
                .KonKesiKin = PI_BdStruct1.KonKesiKin
                .OtherKesiKin = PI_BdStruct1.OtherKesiKin
                .OtherKaikKesiKin = PI_BdStruct1.OtherKaikKesiKin
                .OtherMihaKesiKin = PI_BdStruct1.OtherMihaKesiKin
                .KesiRui = PI_BdStruct1.KesiRui
                .KesiKbn = PI_BdStruct1.KesiKbn
                .HenkoFlg = PI_BdStruct1.HenkoFlg
                .ShaHitIdx_in_SirKesi = PI_BdStruct1.ShaHitIdx_in_SirKesi

                ReDim .SirKesi(PI_BdStruct1.SirKesi.Length - 1)

            End With

            For wkI = 1 To PI_BdStruct1.SirKesi.Length - 1

                With PO_BdStruct2.SirKesi(wkI)
                    .Initialize()

                    .SHA_DATA_NO = PI_BdStruct1.SirKesi(wkI).SHA_DATA_NO
                    .SHA_DEN_NO = PI_BdStruct1.SirKesi(wkI).SHA_DEN_NO
                    .SHA_DEN_YMD = PI_BdStruct1.SirKesi(wkI).SHA_DEN_YMD
                    .KESI_KIN = PI_BdStruct1.SirKesi(wkI).KESI_KIN
                    .KAIK_KESI_KIN = PI_BdStruct1.SirKesi(wkI).KAIK_KESI_KIN
                    .MIHA_KESI_KIN = PI_BdStruct1.SirKesi(wkI).MIHA_KESI_KIN
                    .KESI_KIN_Old = PI_BdStruct1.SirKesi(wkI).KESI_KIN_Old
                    .KAIK_KESI_KIN_Old = PI_BdStruct1.SirKesi(wkI).KAIK_KESI_KIN_Old
                    .MIHA_KESI_KIN_Old = PI_BdStruct1.SirKesi(wkI).MIHA_KESI_KIN_Old
                End With
            Next wkI

            CopyBdStruct = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Writes the current payment's match amounts for each changed body in PI_SirHd inside one
    ''' transaction. It locks the payment header, then for each body either deletes the D36 row when
    ''' KonKesiKin is 0, or locks the purchase line and updates the D36 row, inserting it when the
    ''' update finds none. Returns 0 after commit, -200 when the payment lock returns -150, -210
    ''' when the purchase header or line is gone, and -255 with PO_ErrMsg otherwise.
    ''' </summary>
    Public Function UpdateDbFromArray(ByRef PI_SirHd() As gtypSirHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        UpdateDbFromArray = -255

        Dim wkI As Integer
        Dim wkRetc As Integer
        ' True while the transaction is open. Finally rolls back whenever it is still set, which
        ' covers every Exit Function and exception before Commit.
        Dim wkTransFlg As Boolean = False
        ' Row layout from CLS_D81_Sha, separate from this module's gtypSirKesi, carrying the key
        ' and amounts for the D36 write.
        Dim wkSirKesi As CLS_D81_Sha.gtypSirKesi = Nothing

        Try
            PO_ErrMsg = ""

            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                wkTransFlg = True
            End If

            ' The payment header is locked first. -150 becomes -200, -100 and 0 continue, and any
            ' other code ends with -255 and the message set by the lock method.
            wkRetc = m_clsSha.Lock_D81_SHA_HD(gstrKaiCd, g_ShaHd.DATA_NO, PO_ErrMsg, -1)
            Select Case wkRetc
                Case -150
                    UpdateDbFromArray = -200
                    Exit Function

                Case -100, 0
                    '処理なし

                Case Else
                    Exit Function

            End Select

            For wkI = 1 To PI_SirHd.Length - 1
                With PI_SirHd(wkI)
                    ' Only bodies flagged HenkoFlg under headers flagged HenkoFlg are written; the
                    ' stored rows of all others stay as they are.
                    If .HenkoFlg Then
                        For wkJ = 1 To .SirBd.Length - 1

                            With .SirBd(wkJ)
                                ' The written row's key takes the payment data number from the row
                                ' at ShaHitIdx_in_SirKesi, which Read_SirKesiData guarantees is a
                                ' real or zero-amount row of the current payment. A zero amount
                                ' deletes the row instead of storing a zero match.
                                If .HenkoFlg Then
                                    '更新対象の仕入ボディにヒット
                                    If .KonKesiKin = 0 Then
                                        '消込金額が０なので消込レコードがあれば削除
                                        wkRetc = m_clsSha.Delete_D36_SIR_KESI(gstrKaiCd, PI_SirHd(wkI).DATA_NO, .MEI_SEQ, .SirKesi(.ShaHitIdx_in_SirKesi).SHA_DATA_NO, PO_ErrMsg)
                                        If wkRetc <> 0 Then
                                            Exit Function
                                        End If
                                    Else
                                        ' Locks the purchase header with UPDLOCK inside this
                                        ' transaction before the match row is written. -180 or
                                        ' -170 (line or header deleted) become -210.
                                        wkRetc = Lock_D31_SIR_HD_with_BD(gstrKaiCd, PI_SirHd(wkI).DATA_NO, .MEI_SEQ, PO_ErrMsg)
                                        Select Case wkRetc
                                            Case -180, -170
                                                UpdateDbFromArray = -210 '仕入データ他更新中
                                                Exit Function
                                            Case 0
                                                'wkRetc = 0 : すなわち続行
                                            Case Else
                                                Exit Function
                                        End Select

                                        ' Reused for every body and reset each time, so no field
                                        ' carries over from the previous body.
                                        wkSirKesi.Initialize()
                                        wkSirKesi.KAISYA_CD = gstrKaiCd
                                        wkSirKesi.DATA_NO = PI_SirHd(wkI).DATA_NO
                                        wkSirKesi.MEI_SEQ = .MEI_SEQ
                                        wkSirKesi.SHA_DATA_NO = .SirKesi(.ShaHitIdx_in_SirKesi).SHA_DATA_NO
                                        wkSirKesi.KESI_KIN = .KonKesiKin
                                        ' A fully matched line gets what is left of each split
                                        ' after other payments' matches. Example: KIN 10000 on a
                                        ' line whose DENKU_CD is not 114, with 4000 of other
                                        ' matches in KAIK_KESI_KIN and none in MIHA, gives
                                        ' KAIK_KESI_KIN 6000 and MIHA_KESI_KIN 0. For DENKU_CD 114
                                        ' the two fields swap roles.
                                        If .KesiKbn = genmKesiKbn.All Then
                                            If .ZEIDEN_FL = FKDef.genmZeidenFl.ZeiLine Then
                                                wkSirKesi.KAIK_KESI_KIN = .KAIK_IKKATUZEI - .OtherKaikKesiKin
                                                wkSirKesi.MIHA_KESI_KIN = .MIHA_IKKATUZEI - .OtherMihaKesiKin
                                            Else
                                                If .DENKU_CD.Trim = "114" Then
                                                    wkSirKesi.KAIK_KESI_KIN = 0 - .OtherKaikKesiKin
                                                    wkSirKesi.MIHA_KESI_KIN = .KIN - .OtherMihaKesiKin
                                                Else
                                                    wkSirKesi.KAIK_KESI_KIN = .KIN - .OtherKaikKesiKin
                                                    wkSirKesi.MIHA_KESI_KIN = 0 - .OtherMihaKesiKin
                                                End If
                                            End If
                                        Else
                                            ' A line that is not fully matched splits the entered
                                            ' amount by DENKU_CD. For tax lines, 995 goes to KAIK
                                            ' and 997 to MIHA. For ordinary lines, 114 goes to
                                            ' MIHA and any other code to KAIK.
                                            If .ZEIDEN_FL = FKDef.genmZeidenFl.ZeiLine Then
                                                Select Case .DENKU_CD
                                                    Case "995" '買掛金
                                                        wkSirKesi.KAIK_KESI_KIN = wkSirKesi.KESI_KIN
                                                        wkSirKesi.MIHA_KESI_KIN = 0

                                                    Case "997" '未払金
                                                        wkSirKesi.KAIK_KESI_KIN = 0
                                                        wkSirKesi.MIHA_KESI_KIN = wkSirKesi.KESI_KIN

                                                    Case Else '消費税（一括計上）／課税区分：一括計上で一括計上、一括計上（買掛）、一括計上（未払）で按分の上、端数は未処理
                                                        ' Other tax lines split KESI_KIN in the ratio
                                                        ' KAIK_IKKATUZEI / IKKATUZEI, rounded to 0 decimals
                                                        ' by COM07_RoundDecimal in UpDown mode. MIHA takes
                                                        ' the remainder, so the two parts add up to KESI_KIN
                                                        ' exactly. Example: KESI_KIN 1000, KAIK_IKKATUZEI
                                                        ' 600 and IKKATUZEI 900 give 666.67 before rounding.
                                                        ' An IKKATUZEI of 0 throws on the division, which
                                                        ' ends in the Catch and a rollback.
                                                        wkSirKesi.KAIK_KESI_KIN = Com07.COM07_RoundDecimal(wkSirKesi.KESI_KIN * .KAIK_IKKATUZEI / .IKKATUZEI, 0, Com07.Com07_RoundKbn.UpDown, False)
                                                        wkSirKesi.MIHA_KESI_KIN = wkSirKesi.KESI_KIN - wkSirKesi.KAIK_KESI_KIN
                                                End Select
                                            Else
                                                Select Case .DENKU_CD.Trim
                                                    Case "114" '未払金
                                                        wkSirKesi.KAIK_KESI_KIN = 0
                                                        wkSirKesi.MIHA_KESI_KIN = wkSirKesi.KESI_KIN

                                                    Case Else
                                                        wkSirKesi.KAIK_KESI_KIN = wkSirKesi.KESI_KIN
                                                        wkSirKesi.MIHA_KESI_KIN = 0
                                                End Select
                                            End If
                                        End If

                                        ' Updates first and inserts only on -150, so an existing
                                        ' row for this purchase line and payment is overwritten
                                        ' rather than duplicated. Any other non-zero code ends
                                        ' with -255.
                                        wkRetc = m_clsSha.Update_D36_SIR_KESI(wkSirKesi, PI_MntYmd, PO_ErrMsg)
                                        Select Case wkRetc
                                            Case -150
                                                wkRetc = m_clsSha.Insert_D36_SIR_KESI(wkSirKesi, PI_MntYmd, PO_ErrMsg)
                                                If wkRetc <> 0 Then
                                                    Exit Function
                                                End If
                                            Case 0
                                                'wkRetc = 0 : すなわち続行
                                            Case Else
                                                Exit Function
                                        End Select

                                    End If

                                End If

                            End With

                        Next

                    End If

                End With
            Next

            ' Commit runs only after every body, so either all changed matches are stored or, on
            ' any early exit, none are.
            gcnnMain.Commit()
            wkTransFlg = False

            UpdateDbFromArray = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            If wkTransFlg = True Then
                gcnnMain.RollBack()
                wkTransFlg = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' Selects the purchase header WITH (UPDLOCK) in the caller's transaction, left-joined to the
    ''' given body line, to confirm both still exist and hold them until commit or rollback. Returns
    ''' 0, -180 when the header exists but the line does not, -170 when the header is gone, and -255
    ''' with PO_ErrMsg for a lock conflict or other failure.
    ''' </summary>
    Private Function Lock_D31_SIR_HD_with_BD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MeiSeq As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer
        'データのロック(D31_SIR_HD) with D31_SIR_BD

        Dim wkErr As Com01Def.Com01Err
        Dim wkSQL As New StringBuilder
        Dim wkDs As DataSet = Nothing

        Lock_D31_SIR_HD_with_BD = -255
        Try
            PO_ErrMsg = ""

            wkSQL.Length = 0
            wkSQL.AppendLine("SELECT ")
            wkSQL.AppendLine(" D31.DATA_NO, ")
            ' ISNULL maps a missing body line to MEI_SEQ 0, which is how the -180 case is detected
            ' below.
            wkSQL.AppendLine(" ISNULL(D32.MEI_SEQ, 0) AS MEI_SEQ ")
            wkSQL.AppendLine("FROM ")
            wkSQL.AppendLine(" D31_SIR_HD AS D31 WITH (UPDLOCK) ")
            wkSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS D32 ON ")
            wkSQL.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            wkSQL.AppendLine("   D31.DATA_NO = D32.DATA_NO AND ")
            wkSQL.AppendLine("   D32.MEI_SEQ = " & PI_MeiSeq & ") ")
            wkSQL.AppendLine("WHERE ")
            wkSQL.AppendLine(" D31.DATA_NO = " & PI_DataNo & " AND ")
            wkSQL.AppendLine(" D31.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")

            wkDs = New DataSet
            wkErr = gcnnMain.ExecuteAdapter(wkSQL.ToString(), wkDs, "")
            Select Case wkErr
                Case Com01Def.Com01Err.Ok
                    If CType(wkDs.Tables(0).Rows(0).Item("MEI_SEQ"), Integer) = 0 Then
                        Lock_D31_SIR_HD_with_BD = -180
                        PO_ErrMsg = "対象の仕入明細は他端末もしくは自端末により削除されています。" & vbCrLf & _
                                    "(仕入データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                        Exit Function
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_D31_SIR_HD_with_BD = -170
                    PO_ErrMsg = "対象の仕入データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(仕入データヘッダ　データNo[" & CStr(PI_DataNo) & "])"
                    Exit Function

                ' A lock conflict reported by ExecuteAdapter leaves the result at -255, which
                ' UpdateDbFromArray treats as a plain failure and stops on.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(仕入データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の仕入データのロックに失敗しました。" & vbCrLf & _
                                "(仕入データボディ　データNo[" & CStr(PI_DataNo) & "]　明細SEQ[" & CStr(PI_MeiSeq) & "])"
                    Exit Function
            End Select

            Lock_D31_SIR_HD_with_BD = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        Finally
            Try
                If wkDs IsNot Nothing Then
                    wkDs.Dispose()
                    wkDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
End Module
