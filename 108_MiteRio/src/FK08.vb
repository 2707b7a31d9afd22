''' <summary>
''' Resolves sales and purchase unit prices for an item and prepares the data for a price-selection
''' dialog. The Get functions try the price masters in a fixed order and take the first non-zero
''' price: delivery-destination quantity tiers in M56, customer item prices in M54, supplier item
''' prices in M55 and currency prices in M67. When none applies, they fall back to the item-master
''' row that FK02_Search_Hin leaves in gusrFK02_Hin, then apply a percentage rate and round. The
''' Show functions rebuild the module-level m_FK08Info, load every candidate price into its Rows,
''' choose a preselected row, open FRM_FK08 modally, and read IsSelected and SelectedTnk back from
''' m_FK08Info. The _Gai variants use M67 currency prices and a digit count from the caller instead
''' of item-master prices and gKetaTANKA_SYOSU_DISP.
''' </summary>
Public Module FK08

    ''' <summary>
    ''' Used as the caption of every message box that the public functions show from their Finally
    ''' blocks, so users can tell which module raised the error.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK08"

    ''' <summary>
    ''' Customer-side inputs for every sales price lookup and dialog. TOKSK_CD keys the M54 and M56
    ''' reads. TKA_SYURUI picks one of the five item-master sales price columns, and TKA_KAKE_RATE
    ''' is a percentage where 100 leaves a price unchanged. ZeiType chooses between the *_NUKI and
    ''' *_KOMI columns, and KNG_HSU_FL is handed to COM07_RoundDecimal on every price this module
    ''' produces.
    ''' </summary>
    Public Structure gtypFK08UriTnkArg
        Public TOKSK_CD As String
        Public TKA_SYURUI As genmTokskTkaSyurui
        Public TKA_KAKE_RATE As Integer
        Public ZeiType As FK08ZeiType
        Public TAX_HSU_FL As genmTaxHsuFl
        Public KNG_HSU_FL As genmKngHsuFl
        ''' <summary>
        ''' Compared with &gt;= in the lookups, so the member order of genmTokhinTankaKbn decides
        ''' which masters are read. TokHin and above read M54; TokNouHin and above also read M56.
        ''' </summary>
        Public TOKHIN_TANKA_KBN As genmTokhinTankaKbn

        ''' <summary>
        ''' Gives the values a caller gets before filling in a customer: the standard sales column,
        ''' a rate of 100 (500 × 100 / 100 = 500, so unchanged), the *_NUKI columns, Down for both
        ''' rounding flags, and the TokHin level, which meets the &gt;= TokHin test that enables the
        ''' M54 read.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            TKA_SYURUI = genmTokskTkaSyurui.HyojunUri
            TKA_KAKE_RATE = 100
            ZeiType = FK08ZeiType.Nuki
            TAX_HSU_FL = genmTaxHsuFl.Down
            KNG_HSU_FL = genmKngHsuFl.Down
            TOKHIN_TANKA_KBN = genmTokhinTankaKbn.TokHin
        End Sub
    End Structure

    ''' <summary>
    ''' Supplier-side counterpart of gtypFK08UriTnkArg. SIRSK_CD keys the M55 read. TKA_SYURUI
    ''' chooses among the HyojunUri, HyojunSir and HyojunGenka item-master columns, and
    ''' SIRHIN_TANKA_KBN is compared with &gt;= SirHin to decide whether M55 is read at all.
    ''' </summary>
    Public Structure gtypFK08SirTnkArg
        Public SIRSK_CD As String
        Public TKA_SYURUI As genmSirskTkaSyurui
        Public TKA_KAKE_RATE As Integer
        Public ZeiType As FK08ZeiType
        Public TAX_HSU_FL As genmTaxHsuFl
        Public KNG_HSU_FL As genmKngHsuFl
        Public SIRHIN_TANKA_KBN As genmSirhinTankaKbn

        ''' <summary>
        ''' Defaults mirror the sales argument: rate 100, the *_NUKI columns, and the standard sales
        ''' column even on the purchase side. SIRHIN_TANKA_KBN starts at SirHin, so the &gt;= SirHin
        ''' test passes and M55 is consulted unless the caller lowers it.
        ''' </summary>
        Public Sub Initialize()
            Me.SIRSK_CD = ""
            Me.TKA_SYURUI = genmSirskTkaSyurui.HyojunUri
            Me.TKA_KAKE_RATE = 100
            Me.ZeiType = FK08ZeiType.Nuki
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.SIRHIN_TANKA_KBN = genmSirhinTankaKbn.SirHin
        End Sub
    End Structure

    ''' <summary>
    ''' Single module-level instance that carries the rows into FRM_FK08 and carries the user's
    ''' choice back. Each Show function first calls one of its Initialize methods, which resets the
    ''' rows, the selection and the flags. It therefore holds one dialog's data at a time, and a
    ''' second Show call replaces everything the first one set.
    ''' </summary>
    Public m_FK08Info As gtypFK08TnkCalcInfo

    ''' <summary>
    ''' One price cell in a dialog row. Kin holds the price after COM07_RoundDecimal; the Show
    ''' functions never apply the rate to it. IsUseKakeRate records whether the item master's
    ''' KAKERITU_YOUHI allowed the rate for that price. CanSelect is set True only for cells a Show
    ''' function filled, so cells left as Initialize set them keep 0 and False.
    ''' </summary>
    Public Structure gtypFK08TnkInfo
        Public Kin As Decimal
        Public IsUseKakeRate As Boolean
        Public CanSelect As Boolean

        Public Sub Initialize()
            Me.Kin = 0
            Me.IsUseKakeRate = False
            Me.CanSelect = False
        End Sub
    End Structure

    ''' <summary>
    ''' A titled row of the dialog. Rows whose source master may have no record start invisible, and
    ''' the Show functions set IsVisible only after the read succeeds.
    ''' </summary>
    Public Structure gtypFK08RowInfo
        Public Title As String
        Public IsVisible As Boolean
        Public TrkTnk As gtypFK08TnkInfo

        ''' <summary>
        ''' TrkTnk is a structure field, so calling Initialize on it resets the nested cell in place
        ''' as part of this row.
        ''' </summary>
        Public Sub Initialize()
            Title = ""
            IsVisible = False
            TrkTnk.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Whole state shared with the price dialog. Rows is indexed by whichever private rowId enum
    ''' matches the layout the initializer built. InitRowIdx and InitColIdx name the cell to
    ''' preselect, and SelectedTnk and IsSelected are read back after the dialog closes. The Show
    ''' functions also copy the caller's tax type, rate and rounding flag into it after
    ''' initialising.
    ''' </summary>
    Public Structure gtypFK08TnkCalcInfo
        Public TnkType As FK08TnkType
        Public ZeiType As FK08ZeiType
        Public TANKA_FL As String
        Public TKA_KAKE_RATE As Integer
        Public KNG_HSU_FL As genmKngHsuFl
        Public Rows() As gtypFK08RowInfo
        ''' <summary>
        ''' The Show functions may assign this several times in sequence, so the last applicable
        ''' price source wins the preselection; see ShowUriTnkBox for the resulting order.
        ''' </summary>
        Public InitRowIdx As Integer
        Public InitColIdx As Integer
        Public SelectedTnk As Decimal
        Public IsSelected As Boolean

        '得意先別掛率がある場合TRUE
        Public TokKakeRate As Boolean

        ''' <summary>
        ''' The initializers default this to "JPY" and GaiTankaKeta to 0; only the _Gai Show
        ''' functions replace them with the caller's currency code and digit count.
        ''' </summary>
        Public TukaCd As String
        Public GaiTankaKeta As Integer

        ''' <summary>
        ''' Builds the eight-row sales layout. The ReDim bound and loop bound of 7 match the eight
        ''' rowIdUri members before RowCnt. If a member is added to rowIdUri, both bounds must grow
        ''' with it, or indexing the new row raises an IndexOutOfRangeException. The four numbered
        ''' columns and the standard price are visible from the start. The customer price row and
        ''' both quantity-tier rows stay hidden until ShowUriTnkBox finds matching M54 or M56
        ''' records.
        ''' </summary>
        Public Sub InitializeForUri(ByVal PI_TankaFl As String)
            Dim l_Row As Integer

            Me.TnkType = FK08TnkType.Uri
            Me.ZeiType = FK08ZeiType.Nuki
            Me.TANKA_FL = PI_TankaFl
            Me.TKA_KAKE_RATE = 100
            Me.KNG_HSU_FL = genmKngHsuFl.Down

            ' ReDim without Preserve discards the previous dialog's rows, so no price or
            ' visibility from an earlier call survives.
            ReDim Me.Rows(7)
            For l_Row = 0 To 7
                Me.Rows(l_Row).Initialize()
            Next
            Me.Rows(rowIdUri.URI_TNK1).Title = "売上単価1"
            Me.Rows(rowIdUri.URI_TNK1).IsVisible = True
            Me.Rows(rowIdUri.URI_TNK2).Title = "売上単価2"
            Me.Rows(rowIdUri.URI_TNK2).IsVisible = True
            Me.Rows(rowIdUri.URI_TNK3).Title = "売上単価3"
            Me.Rows(rowIdUri.URI_TNK3).IsVisible = True
            Me.Rows(rowIdUri.URI_TNK4).Title = "売上単価4"
            Me.Rows(rowIdUri.URI_TNK4).IsVisible = True
            Me.Rows(rowIdUri.HURI_TNK).Title = "標準売上単価"
            Me.Rows(rowIdUri.HURI_TNK).IsVisible = True
            Me.Rows(rowIdUri.HURI_TNK).IsVisible = True

            ' This row is hidden at the start, and ShowUriTnkBox shows it and fills its price only
            ' when an M54 row exists.
            Me.Rows(rowIdUri.T_H_TNK).Title = "得意先別単価"
            Me.Rows(rowIdUri.T_H_TNK).IsVisible = False

            Me.Rows(rowIdUri.T_H_SUR_TNK).Initialize()
            ' A unit flag of "C" picks the case-price wording for both quantity-tier titles; any
            ' other flag, including "K", gets the plain quantity wording.
            If PI_TankaFl = "C" Then
                Me.Rows(rowIdUri.T_H_SUR_TNK).Title = "数量別ケース単価(納入先無)"
            Else
                Me.Rows(rowIdUri.T_H_SUR_TNK).Title = "数量別単価(納入先無)"
            End If
            Me.Rows(rowIdUri.T_N_H_SUR_TNK).Initialize()
            If PI_TankaFl = "C" Then
                Me.Rows(rowIdUri.T_N_H_SUR_TNK).Title = "数量別ケース単価(納入先有)"
            Else
                Me.Rows(rowIdUri.T_N_H_SUR_TNK).Title = "数量別単価(納入先有)"
            End If

            ' 0 is rowIdUri.URI_TNK1; ShowUriTnkBox overwrites this from TKA_SYURUI and from any
            ' customer or tier price it finds.
            Me.InitRowIdx = 0
            Me.InitColIdx = 0

            Me.SelectedTnk = 0
            Me.IsSelected = False

            Me.TokKakeRate = False

            Me.TukaCd = "JPY"
            Me.GaiTankaKeta = 0
        End Sub

        ''' <summary>
        ''' Builds the two-row foreign-currency sales layout. Its indices come from rowIdUri_Gai,
        ''' where T_H_TNK is 1, while rowIdUri.T_H_TNK is 5 and would fall outside this two-element
        ''' array. The currency price row is visible from the start, and the customer row stays
        ''' hidden until ShowUriTnkBox_Gai finds an M54 record.
        ''' </summary>
        Public Sub InitializeForUri_Gai(ByVal PI_TankaFl As String)
            Dim l_Row As Integer

            Me.TnkType = FK08TnkType.Uri
            Me.ZeiType = FK08ZeiType.Nuki
            Me.TANKA_FL = PI_TankaFl
            Me.TKA_KAKE_RATE = 100
            Me.KNG_HSU_FL = genmKngHsuFl.Down

            ReDim Me.Rows(1)
            For l_Row = 0 To 1
                Me.Rows(l_Row).Initialize()
            Next
            Me.Rows(rowIdUri_Gai.HURI_TNK).Title = "通貨別単価"
            Me.Rows(rowIdUri_Gai.HURI_TNK).IsVisible = True
            Me.Rows(rowIdUri_Gai.T_H_TNK).Title = "得意先別単価"

            Me.InitRowIdx = 0
            Me.InitColIdx = 0

            Me.SelectedTnk = 0
            Me.IsSelected = False

            Me.TokKakeRate = False

            Me.TukaCd = "JPY"
            Me.GaiTankaKeta = 0
        End Sub

        ''' <summary>
        ''' Builds the four-row purchase layout indexed by rowIdSir: standard sales, standard
        ''' purchase and standard cost rows are visible. The supplier item row stays hidden until
        ''' ShowSirTnkBox finds an M55 record.
        ''' </summary>
        Public Sub InitializeForSir(ByVal PI_TankaFl As String)
            Dim l_Row As Integer

            Me.TnkType = FK08TnkType.Sir
            Me.ZeiType = FK08ZeiType.Nuki
            Me.TANKA_FL = PI_TankaFl
            Me.TKA_KAKE_RATE = 100
            Me.KNG_HSU_FL = genmKngHsuFl.Down

            ReDim Me.Rows(3)
            For l_Row = 0 To 3
                Me.Rows(l_Row).Initialize()
            Next
            Me.Rows(rowIdSir.HURI_TNK).Title = "標準売上単価"
            Me.Rows(rowIdSir.HURI_TNK).IsVisible = True
            Me.Rows(rowIdSir.HSIR_TNK).Title = "標準仕入単価"
            Me.Rows(rowIdSir.HSIR_TNK).IsVisible = True
            Me.Rows(rowIdSir.HGEN_TNK).Title = "標準原価単価"
            Me.Rows(rowIdSir.HGEN_TNK).IsVisible = True
            Me.Rows(rowIdSir.S_H_TNK).Title = "仕入先商品別単価"

            ' 1 is rowIdSir.HSIR_TNK, so the standard purchase price is preselected unless
            ' TKA_SYURUI or a supplier price moves it.
            Me.InitRowIdx = 1
            Me.InitColIdx = 0

            Me.SelectedTnk = 0
            Me.IsSelected = False

            Me.TokKakeRate = False

            Me.TukaCd = "JPY"
            Me.GaiTankaKeta = 0
        End Sub

        ''' <summary>
        ''' Builds the three-row foreign-currency purchase layout indexed by rowIdSir_Gai. The
        ''' currency sales and purchase rows are visible, and the supplier row waits for an M55
        ''' record in ShowSirTnkBox_Gai.
        ''' </summary>
        Public Sub InitializeForSir_Gai(ByVal PI_TankaFl As String)
            Dim l_Row As Integer

            Me.TnkType = FK08TnkType.Sir
            Me.ZeiType = FK08ZeiType.Nuki
            Me.TANKA_FL = PI_TankaFl
            Me.TKA_KAKE_RATE = 100
            Me.KNG_HSU_FL = genmKngHsuFl.Down

            ReDim Me.Rows(2)
            For l_Row = 0 To 2
                Me.Rows(l_Row).Initialize()
            Next
            Me.Rows(rowIdSir_Gai.HURI_TNK).Title = "通貨別売上単価"
            Me.Rows(rowIdSir_Gai.HURI_TNK).IsVisible = True
            Me.Rows(rowIdSir_Gai.HSIR_TNK).Title = "通貨別仕入単価"
            Me.Rows(rowIdSir_Gai.HSIR_TNK).IsVisible = True
            Me.Rows(rowIdSir_Gai.S_H_TNK).Title = "仕入先別単価"

            ' 1 is rowIdSir_Gai.HSIR_TNK, the currency purchase price row.
            Me.InitRowIdx = 1
            Me.InitColIdx = 0

            Me.SelectedTnk = 0
            Me.IsSelected = False

            Me.TokKakeRate = False

            Me.TukaCd = "JPY"
            Me.GaiTankaKeta = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Set by the initializers: Uri for both sales layouts and Sir for both purchase layouts.
    ''' </summary>
    Public Enum FK08TnkType
        Uri
        Sir
    End Enum

    ''' <summary>
    ''' Throughout the module Nuki selects the *_NUKI master columns and Komi the *_KOMI columns.
    ''' The _Gai functions read only *_NUKI values whatever this is set to.
    ''' </summary>
    Public Enum FK08ZeiType
        Nuki
        Komi
    End Enum

    ''' <summary>
    ''' Values 0 to 7 are the array positions of the sales rows, and RowCnt equals 8, the row count.
    ''' Reordering members moves rows and changes which row an InitRowIdx value points to.
    ''' </summary>
    Private Enum rowIdUri
        URI_TNK1
        URI_TNK2
        URI_TNK3
        URI_TNK4
        HURI_TNK
        T_H_TNK
        T_H_SUR_TNK
        T_N_H_SUR_TNK
        RowCnt
    End Enum

    ''' <summary>
    ''' Row positions for the two-row currency sales layout; RowCnt is 2.
    ''' </summary>
    Private Enum rowIdUri_Gai
        HURI_TNK
        T_H_TNK
        RowCnt
    End Enum

    ''' <summary>
    ''' Row positions for the four-row purchase layout; RowCnt is 4, and HSIR_TNK is 1, the default
    ''' InitRowIdx.
    ''' </summary>
    Private Enum rowIdSir
        HURI_TNK
        HSIR_TNK
        HGEN_TNK
        S_H_TNK
        RowCnt
    End Enum

    ''' <summary>
    ''' Row positions for the three-row currency purchase layout; RowCnt is 3.
    ''' </summary>
    Private Enum rowIdSir_Gai
        HURI_TNK
        HSIR_TNK
        S_H_TNK
        RowCnt
    End Enum

    ''' <summary>
    ''' Only one price column exists, so every InitColIdx assignment stores 0.
    ''' </summary>
    Public Enum FK08ColIdx
        TrkTnk
    End Enum

    ''' <summary>
    ''' Common result of the master readers. M54_KAKE_RATE is filled only by Read_M54_TOKSK_HIN_TNK.
    ''' Read_M55_SIRSK_HIN_TNK stores supplier prices in the TRK_TNK fields, and the two
    ''' single-column M67 readers fill only TRK_TNK_NUKI. Callers treat a zero price as "no price
    ''' here" and move on to the next source.
    ''' </summary>
    Private Structure typMstTnk
        Public M54_KAKE_RATE As Integer
        Public TRK_TNK_NUKI As Decimal
        Public TRK_TNK_KOMI As Decimal

        Public Sub Initialize()
            Me.M54_KAKE_RATE = 0
            Me.TRK_TNK_NUKI = 0
            Me.TRK_TNK_KOMI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the whole M67 row that Read_M67_TUKA_TNK returns. The currency Show functions can then
    ''' fill sales and purchase rows from a single query.
    ''' </summary>
    Private Structure typTukaTnk
        Public TUKA_CD As String
        Public HIN_CD As String
        Public URI_SUR_TNK As Decimal
        Public URI_JUR_TNK As Decimal
        Public URI_CASE_TNK As Decimal
        Public SIR_SUR_TNK As Decimal
        Public SIR_JUR_TNK As Decimal

        Public Sub Initialize()
            Me.TUKA_CD = ""
            Me.HIN_CD = ""
            Me.URI_SUR_TNK = 0
            Me.URI_JUR_TNK = 0
            Me.URI_CASE_TNK = 0
            Me.SIR_SUR_TNK = 0
            Me.SIR_JUR_TNK = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Tells GetUriTnk and GetUriTnk_Gai callers which source decided the price. SurTnk means an
    ''' M56 tier and TokHinTnk a fixed M54 price. Hin means the item master, or the M67 currency
    ''' price in GetUriTnk_Gai, including the case where an M54 rate was applied. None means nothing
    ''' decided it, which includes an item missing from the master.
    ''' </summary>
    Public Enum FK08GetUriTnk_SorceTable
        None
        Hin
        TokHinTnk
        SurTnk
    End Enum

    ''' <summary>
    ''' Tries four sources in order and keeps the first non-zero price. They are the M56 tier for
    ''' the delivery code, the M56 tier keyed by a blank code, the M54 fixed price, and the
    ''' item-master column chosen by TKA_SYURUI and the unit flag times the rate. For example, with
    ''' no M56 tier, an M54 row of price 0 and rate 80, and HURI_TNK_NUKI of 1000, the result is
    ''' 1000 × 80 / 100 = 800 with source Hin. Returns 0 on success and -255 after a read failure or
    ''' an exception.
    ''' </summary>
    Public Function GetUriTnk(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                              ByVal PI_NounyuCd As String, _
                              ByVal PI_HinCd As String, _
                              ByVal PI_TankaFl As String, _
                              ByVal PI_UriSur As Decimal, _
                              ByVal PI_CaseSur As Decimal, _
                              ByVal PI_UriJur As Decimal, _
                              ByRef PO_UriTnk As Decimal, _
                              ByRef PO_SourceTable As FK08GetUriTnk_SorceTable, _
                              Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.Need) As Integer

        ' Only the success path sets 0, so every GoTo LABEL_UNEXPECTED_ERROR and every caught
        ' exception returns -255.
        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_HinResult As Integer
        Dim l_TrkTnk As Decimal

        Dim l_ErrResult As Integer
        Dim l_TokTnk As typMstTnk
        Dim l_UriSurTnk As typMstTnk

        ' Starts at 100 so that, when the rate is switched off, price × 100 / 100 returns the
        ' master price unchanged.
        Dim l_KakeRate As Integer = 100
        Dim l_UseKakeRate As Boolean = True
        Dim l_IsTnkDetermined As Boolean = False

        ' When True, l_HinResult and gusrFK02_Hin already hold this item's master read, and the
        ' item-master step below skips a second FK02_Search_Hin.
        Dim l_KakeRateLoadedFromHinMaster As Boolean = False

        ' Receives the M54 rate when the customer row carries a rate instead of a fixed price; 0
        ' means no such rate.
        Dim l_TokNouKakeRate As Integer = 0

        Try
            ' Outputs are cleared first so that any early exit leaves the caller with 0 and None.
            PO_UriTnk = 0
            PO_SourceTable = FK08GetUriTnk_SorceTable.None

            '--- ケース時は数量を置き換える
            If PI_TankaFl = "C" Then
                ' The parameter is ByVal, so this replacement only changes the quantity passed on
                ' to the M56 reads, not the caller's variable.
                PI_UriSur = PI_CaseSur
            End If

            '==========================================================================
            '掛率適用有無
            '==========================================================================
            If IsNothing(PI_KakerituYouhi) Then
                l_HinResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                If l_HinResult = 0 Then
                    If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                        l_UseKakeRate = False
                    End If
                End If
                l_KakeRateLoadedFromHinMaster = True
            Else
                ' NotNeed switches the rate off. The default Need keeps it on without consulting
                ' the item master's KAKERITU_YOUHI.
                If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
                    l_UseKakeRate = False
                End If
            End If

            '==========================================================================
            '掛率の取得
            '==========================================================================
            If l_UseKakeRate Then
                ' For example a customer rate of 90 turns a master price of 1000 into 900 in the
                ' item-master step.
                l_KakeRate = PI_UriTnkArg.TKA_KAKE_RATE
            End If

            '==========================================================================
            '納入先別得意先別商品数量別単価
            '==========================================================================
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokNouHin Then
                If l_IsTnkDetermined = False And Trim(PI_NounyuCd) <> "" Then
                    ' l_Msg is passed ByRef. The reader clears it on entry and fills it on
                    ' failure, so its error text is what the Finally block shows.
                    l_ErrResult = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                           PI_NounyuCd, _
                                                           PI_HinCd, _
                                                           PI_TankaFl, _
                                                           PI_UriSur, _
                                                           PI_CaseSur, _
                                                           PI_UriJur, _
                                                           l_UriSurTnk, _
                                                           l_Msg)
                    ' 0 means a tier row was found. Its price still counts only if it is non-zero
                    ' for the chosen tax type; a zero price falls through to the next source. 15
                    ' means no tier covers the quantity, and any other code aborts with the
                    ' reader's message.
                    If l_ErrResult = 0 Then
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            If l_UriSurTnk.TRK_TNK_KOMI <> 0 Then
                                l_TrkTnk = l_UriSurTnk.TRK_TNK_KOMI
                                PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                                l_IsTnkDetermined = True
                            End If
                        Else
                            If l_UriSurTnk.TRK_TNK_NUKI <> 0 Then
                                l_TrkTnk = l_UriSurTnk.TRK_TNK_NUKI
                                PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                                l_IsTnkDetermined = True
                            End If
                        End If
                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
                If l_IsTnkDetermined = False Then
                    ' The second M56 pass looks up the tier rows stored under a NOUNYU_CD of 14
                    ' spaces. It also runs when no delivery code was given, or when the
                    ' delivery-specific read found nothing usable.
                    l_ErrResult = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                           Space(14), _
                                                           PI_HinCd, _
                                                           PI_TankaFl, _
                                                           PI_UriSur, _
                                                           PI_CaseSur, _
                                                           PI_UriJur, _
                                                           l_UriSurTnk, _
                                                           l_Msg)
                    If l_ErrResult = 0 Then
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            If l_UriSurTnk.TRK_TNK_KOMI <> 0 Then
                                l_TrkTnk = l_UriSurTnk.TRK_TNK_KOMI
                                PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                                l_IsTnkDetermined = True
                            End If
                        Else
                            If l_UriSurTnk.TRK_TNK_NUKI <> 0 Then
                                l_TrkTnk = l_UriSurTnk.TRK_TNK_NUKI
                                PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                                l_IsTnkDetermined = True
                            End If
                        End If
                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If

            '==========================================================================
            '得意先別商品単価
            '==========================================================================
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                If l_IsTnkDetermined = False Then
                    ' Reached only when neither M56 pass produced a price, or when the tier level
                    ' is below TokNouHin.
                    l_ErrResult = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                         PI_HinCd, _
                                                         PI_TankaFl, _
                                                         l_TokTnk, _
                                                         l_Msg)
                    If l_ErrResult = 0 Then
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            ' A row gives three outcomes. A non-zero price with rate 0 fixes the
                            ' price. A non-zero rate is kept for the item-master step and the
                            ' row's price is ignored, even when it is also non-zero. Both zero act
                            ' as if the row did not exist.
                            If l_TokTnk.TRK_TNK_KOMI <> 0 Or l_TokTnk.M54_KAKE_RATE <> 0 Then
                                If l_TokTnk.M54_KAKE_RATE = 0 Then
                                    l_TrkTnk = l_TokTnk.TRK_TNK_KOMI
                                    PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                                    l_IsTnkDetermined = True
                                Else
                                    '得意先掛け率あり
                                    l_TokNouKakeRate = l_TokTnk.M54_KAKE_RATE
                                End If
                            End If
                        Else
                            If l_TokTnk.TRK_TNK_NUKI <> 0 Or l_TokTnk.M54_KAKE_RATE <> 0 Then
                                If l_TokTnk.M54_KAKE_RATE = 0 Then
                                    l_TrkTnk = l_TokTnk.TRK_TNK_NUKI
                                    PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                                    l_IsTnkDetermined = True
                                Else
                                    '得意先掛け率あり
                                    l_TokNouKakeRate = l_TokTnk.M54_KAKE_RATE
                                End If
                            End If
                        End If
                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If
            '==========================================================================
            '品単価
            '==========================================================================
            If l_IsTnkDetermined = False Then
                '品単価
                If l_TokNouKakeRate <> 0 Then
                    ' The M54 rate replaces the caller's rate even when PI_KakerituYouhi is
                    ' NotNeed. For example, a caller rate of 90, an M54 rate of 80 and a master
                    ' price of 1000 give 800, not 900.
                    l_KakeRate = l_TokNouKakeRate
                End If
                ' The item is read here only if the earlier rate step has not already loaded it.
                If l_KakeRateLoadedFromHinMaster = False Then
                    l_HinResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                End If
                If l_HinResult = 0 Then
                    ' For each unit flag, TKA_SYURUI picks the column. A TKA_SYURUI outside the
                    ' five listed values leaves l_TrkTnk at 0 while the price is still marked as
                    ' decided with source Hin.
                    Select Case PI_TankaFl
                        Case "K"        '重量単価
                            If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        ' The arithmetic stays in Decimal. For example, 1234.5 ×
                                        ' 85 / 100 gives 1049.325, which is then rounded below
                                        ' using gKetaTANKA_SYOSU_DISP and KNG_HSU_FL.
                                        l_TrkTnk = gusrFK02_Hin.HURI_JUR_TNK_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK1_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK2_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK3_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK4_KOMI * l_KakeRate / 100
                                End Select
                            Else
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_JUR_TNK_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK1_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK2_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK3_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_JUR_TNK4_NUKI * l_KakeRate / 100
                                End Select
                            End If
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            l_IsTnkDetermined = True

                        Case "C"        'ケース単価
                            If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_CASE_TNK_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK1_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK2_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK3_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK4_KOMI * l_KakeRate / 100
                                End Select
                            Else
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_CASE_TNK_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK1_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK2_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK3_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_CASE_TNK4_NUKI * l_KakeRate / 100
                                End Select
                            End If
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            l_IsTnkDetermined = True

                        Case Else       '数量単価
                            If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_TNK_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK1_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK2_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK3_KOMI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK4_KOMI * l_KakeRate / 100
                                End Select
                            Else
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_TNK_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka1
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK1_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka2
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK2_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka3
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK3_NUKI * l_KakeRate / 100
                                    Case genmTokskTkaSyurui.UriTka4
                                        l_TrkTnk = gusrFK02_Hin.URI_TNK4_NUKI * l_KakeRate / 100
                                End Select
                            End If
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            l_IsTnkDetermined = True
                    End Select

                ElseIf l_HinResult = 15 Then
                    '品単価はゼロ
                    l_TrkTnk = 0
                    ' An item missing from the master is not an error here: the function returns 0
                    ' with price 0 and source None.
                    l_IsTnkDetermined = True
                Else
                    ' Any other item-master result aborts. FK02_Search_Hin sets no text in l_Msg
                    ' here, so no message is shown from this method.
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            '仮にこの段階で単価の小数点位数がDBの定義と異なっている可能性が有る＝品マスの単価を直接読み込み
            '   数量別単価の場合は２桁のままだが、DB格納単価は１桁に修正されているために単価が１万倍になってしまう場合があるため
            l_TrkTnk = COM07_RoundDecimal(l_TrkTnk, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

            ' Only this success path writes the rounded price to the output.
            PO_UriTnk = l_TrkTnk
            l_ReturnCode = 0
            GoTo LABEL_END

' Both labels mark the same point: the error path and the normal path differ only in l_ReturnCode,
' and both continue to the Finally block.
LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names FK08 and
            ' the function that failed under the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' The Finally block shows any text collected from a reader's ByRef message or from the
            ' Catch. On success every reader has reset l_Msg to an empty string, so nothing
            ' appears.
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        GetUriTnk = l_ReturnCode
    End Function

    ''' <summary>
    ''' Foreign-currency version of GetUriTnk. It tries only two sources: the M54 fixed price,
    ''' always *_NUKI whatever ZeiType says, then the M67 currency price times the rate. There is no
    ''' M56 step and no item-master price fallback. If M67 has no row or a zero price, the function
    ''' still returns 0 with price 0 and source None. The result is rounded to PI_TankaSyosuKeta
    ''' digits rather than gKetaTANKA_SYOSU_DISP.
    ''' </summary>
    Public Function GetUriTnk_Gai(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_TankaFl As String, _
                                  ByVal PI_TukaCd As String, _
                                  ByVal PI_TankaSyosuKeta As Integer, _
                                  ByVal PI_UriSur As Decimal, _
                                  ByVal PI_CaseSur As Decimal, _
                                  ByVal PI_UriJur As Decimal, _
                                  ByRef PO_UriTnk As Decimal, _
                                  ByRef PO_SourceTable As FK08GetUriTnk_SorceTable, _
                                  Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.Need) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_TokTnk As typMstTnk
        Dim l_TukaTnk As typMstTnk

        Dim l_KakeRate As Integer = 100
        Dim l_UseKakeRate As Boolean = True
        Dim l_IsTnkDetermined As Boolean = False

        Dim l_TrkTnk As Decimal

        Dim l_TokNouKakeRate As Integer = 0

        Try
            PO_UriTnk = 0
            PO_SourceTable = FK08GetUriTnk_SorceTable.None

            '--- ケース時は数量を置き換える
            If PI_TankaFl = "C" Then
                PI_UriSur = PI_CaseSur
            End If

            '==========================================================================
            '掛率適用有無
            '==========================================================================
            If IsNothing(PI_KakerituYouhi) Then
                If FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                    If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                        l_UseKakeRate = False
                    End If
                End If
            Else
                ' As in GetUriTnk, NotNeed switches the rate off and the default Need keeps the
                ' caller's TKA_KAKE_RATE.
                If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
                    l_UseKakeRate = False
                End If
            End If

            '==========================================================================
            '掛率の取得
            '==========================================================================
            If l_UseKakeRate Then
                l_KakeRate = PI_UriTnkArg.TKA_KAKE_RATE
            End If

            '==========================================================================
            '得意先別商品単価
            '==========================================================================
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                If l_IsTnkDetermined = False Then
                    l_ErrResult = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                         PI_HinCd, _
                                                         PI_TankaFl, _
                                                         l_TokTnk, _
                                                         l_Msg)
                    If l_ErrResult = 0 Then
                        ' ZeiType is not consulted: only the tax-excluded M54 price and the rate
                        ' decide, with the same three outcomes as in GetUriTnk.
                        If l_TokTnk.TRK_TNK_NUKI <> 0 Or l_TokTnk.M54_KAKE_RATE <> 0 Then
                            If l_TokTnk.M54_KAKE_RATE = 0 Then
                                l_TrkTnk = l_TokTnk.TRK_TNK_NUKI
                                PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                                l_IsTnkDetermined = True
                            Else
                                '得意先掛け率あり
                                l_TokNouKakeRate = l_TokTnk.M54_KAKE_RATE
                            End If
                        End If
                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If

            '==========================================================================
            '通貨単価
            '==========================================================================
            If l_IsTnkDetermined = False Then
                '通貨単価
                If l_TokNouKakeRate <> 0 Then
                    ' An M54 rate overrides the caller's rate for the currency price, even when
                    ' the rate was switched off.
                    l_KakeRate = l_TokNouKakeRate
                End If
                ' ReadUri_M67_TUKA_TNK picks the weight, case or quantity sales column from the
                ' unit flag and returns it as TRK_TNK_NUKI.
                l_ErrResult = ReadUri_M67_TUKA_TNK(PI_TukaCd, _
                                                   PI_HinCd, _
                                                   PI_TankaFl, _
                                                   l_TukaTnk, _
                                                   l_Msg)
                If l_ErrResult = 0 Then
                    If l_TukaTnk.TRK_TNK_NUKI <> 0 Then
                        ' For example, 12.50 × 80 / 100 gives 10.00 before rounding.
                        l_TrkTnk = l_TukaTnk.TRK_TNK_NUKI * l_KakeRate / 100
                        PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                        l_IsTnkDetermined = True
                    End If
                ElseIf l_ErrResult = 15 Then
                    '通貨単価なし
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            ' The caller's digit count replaces gKetaTANKA_SYOSU_DISP. With 2 digits, 10.005 is
            ' rounded according to KNG_HSU_FL.
            l_TrkTnk = COM07_RoundDecimal(l_TrkTnk, PI_TankaSyosuKeta, PI_UriTnkArg.KNG_HSU_FL, False)

            PO_UriTnk = l_TrkTnk
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        GetUriTnk_Gai = l_ReturnCode
    End Function

    ''' <summary>
    ''' Fills the eight-row sales layout, shows FRM_FK08 modally and returns the chosen price.
    ''' Item-master rows get raw prices: the rate is only copied into m_FK08Info and flagged per
    ''' row, never applied to Kin. The function returns 0 when IsSelected is True after the dialog
    ''' closes and 100 when it is not. It returns -255 when the item is missing, a read fails, an
    ''' exception occurs or the form reports Abort before showing.
    ''' </summary>
    Public Function ShowUriTnkBox(ByRef PI_OwnerForm As Form, _
                                  ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                  ByVal PI_NounyuCd As String, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_TankaFl As String, _
                                  ByVal PI_UriSur As Decimal, _
                                  ByVal PI_CaseSur As Decimal, _
                                  ByVal PI_UriJur As Decimal, _
                                  ByRef PO_UriTnk As Decimal) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_TokTnk As typMstTnk
        Dim l_UriSurTnk As typMstTnk

        Dim l_UseKakeRate As Boolean = True

        Dim l_GvpFK08 As FRM_FK08 = Nothing

        Try
            PO_UriTnk = 0
            ' Initialising first wipes any earlier dialog's rows. The caller's tax type, rate and
            ' rounding flag then overwrite the initializer defaults.
            With m_FK08Info
                .InitializeForUri(PI_TankaFl)
                .ZeiType = PI_UriTnkArg.ZeiType
                .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL
            End With

            ' Unlike GetUriTnk, a missing item is an error here, because the dialog needs the
            ' master prices.
            l_ErrResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If l_ErrResult = 0 Then
                ' One item-level flag applies to all five master rows through IsUseKakeRate; rows
                ' from M54 and M56 never get it set.
                If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                    l_UseKakeRate = False
                End If
                ' The unit flag chooses the weight, case or quantity columns. Each row gets its
                ' raw master price, which is then rounded in place with gKetaTANKA_SYOSU_DISP and
                ' KNG_HSU_FL.
                Select Case PI_TankaFl
                    Case "K"    '重量単価
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK1_KOMI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK2_KOMI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK3_KOMI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK4_KOMI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_JUR_TNK_KOMI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                ' The row matching TKA_SYURUI is preselected. The weight branch
                                ' has no Case Else, so any other value keeps InitRowIdx at 0,
                                ' which is URI_TNK1.
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK1_NUKI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK2_NUKI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK3_NUKI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_JUR_TNK4_NUKI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_JUR_TNK_NUKI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                    Case "C"    'ケース単価
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK1_KOMI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK2_KOMI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK3_KOMI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK4_KOMI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_CASE_TNK_KOMI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    ' The case branches fall back to the standard price row for
                                    ' any TKA_SYURUI not listed.
                                    Case Else
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK1_NUKI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK2_NUKI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK3_NUKI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_CASE_TNK4_NUKI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_CASE_TNK_NUKI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case Else
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                    Case Else   '数量単価
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_KOMI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_KOMI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_KOMI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_KOMI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_NUKI
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK1).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK1).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_NUKI
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK2).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK2).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_NUKI
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK3).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK3).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_NUKI
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.URI_TNK4).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.URI_TNK4).TrkTnk.CanSelect = True
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdUri.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_UriTnkArg.TKA_SYURUI
                                    Case genmTokskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdUri.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka1
                                        .InitRowIdx = rowIdUri.URI_TNK1
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka2
                                        .InitRowIdx = rowIdUri.URI_TNK2
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka3
                                        .InitRowIdx = rowIdUri.URI_TNK3
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmTokskTkaSyurui.UriTka4
                                        .InitRowIdx = rowIdUri.URI_TNK4
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                End Select

            ElseIf l_ErrResult = 15 Then
                ' The message is shown by the Finally block, and l_ReturnCode stays -255, so the
                ' caller gets -255 and the dialog is not shown.
                l_Msg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                        "単価計算ダイアログを表示できません。"
                GoTo LABEL_END

            Else
                GoTo LABEL_UNEXPECTED_ERROR
            End If

            ' An M54 record makes the customer row visible and selectable even when its price is
            ' 0, so the user can see that a record exists.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                l_ErrResult = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                     PI_HinCd, _
                                                     PI_TankaFl, _
                                                     l_TokTnk, _
                                                     l_Msg)
                If l_ErrResult = 0 Then
                    If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                        With m_FK08Info
                            .Rows(rowIdUri.T_H_TNK).IsVisible = True
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.Kin = l_TokTnk.TRK_TNK_KOMI
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_H_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.CanSelect = True
                            ' The row is preselected only for a non-zero fixed price with rate 0.
                            ' A non-zero rate instead replaces TKA_KAKE_RATE in m_FK08Info and
                            ' sets TokKakeRate, matching GetUriTnk, where the M54 rate wins over
                            ' the caller's rate.
                            If l_TokTnk.TRK_TNK_KOMI <> 0 Then
                                If l_TokTnk.M54_KAKE_RATE = 0 Then
                                    .InitRowIdx = rowIdUri.T_H_TNK
                                    .InitColIdx = FK08ColIdx.TrkTnk
                                Else
                                    m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                                    m_FK08Info.TokKakeRate = True
                                End If
                            ElseIf l_TokTnk.M54_KAKE_RATE <> 0 Then
                                m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                                m_FK08Info.TokKakeRate = True
                            End If
                        End With
                    Else
                        With m_FK08Info
                            .Rows(rowIdUri.T_H_TNK).IsVisible = True
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.Kin = l_TokTnk.TRK_TNK_NUKI
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_H_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdUri.T_H_TNK).TrkTnk.CanSelect = True
                            If l_TokTnk.TRK_TNK_NUKI <> 0 Then
                                If l_TokTnk.M54_KAKE_RATE = 0 Then
                                    .InitRowIdx = rowIdUri.T_H_TNK
                                    .InitColIdx = FK08ColIdx.TrkTnk
                                Else
                                    m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                                    m_FK08Info.TokKakeRate = True
                                End If
                            ElseIf l_TokTnk.M54_KAKE_RATE <> 0 Then
                                m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                                m_FK08Info.TokKakeRate = True
                            End If
                        End With
                    End If
                ElseIf l_ErrResult = 15 Then
                    '何もしない
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            ' The blank-code tier is read before the delivery-specific tier, and each non-zero
            ' tier price overwrites InitRowIdx. Preselection therefore follows GetUriTnk's order:
            ' delivery tier, then blank tier, then M54 fixed price, then the TKA_SYURUI column.
            ' For example, if both tiers have prices, T_N_H_SUR_TNK ends up preselected.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokNouHin Then
                l_ErrResult = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                       Space(14), _
                                                       PI_HinCd, _
                                                       PI_TankaFl, _
                                                       PI_UriSur, _
                                                       PI_CaseSur, _
                                                       PI_UriJur, _
                                                       l_UriSurTnk, _
                                                       l_Msg)
                If l_ErrResult = 0 Then
                    If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                        With m_FK08Info
                            .Rows(rowIdUri.T_H_SUR_TNK).IsVisible = True
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin = l_UriSurTnk.TRK_TNK_KOMI
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.CanSelect = True
                            If l_UriSurTnk.TRK_TNK_KOMI <> 0 Then
                                .InitRowIdx = rowIdUri.T_H_SUR_TNK
                                .InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    Else
                        With m_FK08Info
                            .Rows(rowIdUri.T_H_SUR_TNK).IsVisible = True
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin = l_UriSurTnk.TRK_TNK_NUKI
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdUri.T_H_SUR_TNK).TrkTnk.CanSelect = True
                            If l_UriSurTnk.TRK_TNK_NUKI <> 0 Then
                                .InitRowIdx = rowIdUri.T_H_SUR_TNK
                                .InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    End If
                ElseIf l_ErrResult = 15 Then
                    '何もしない
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If

                ' The delivery-specific tier row is read only when a non-blank delivery code was
                ' given; otherwise that row stays hidden.
                If Trim(PI_NounyuCd) <> "" Then
                    l_ErrResult = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                           PI_NounyuCd, _
                                                           PI_HinCd, _
                                                           PI_TankaFl, _
                                                           PI_UriSur, _
                                                           PI_CaseSur, _
                                                           PI_UriJur, _
                                                           l_UriSurTnk, _
                                                           l_Msg)
                    If l_ErrResult = 0 Then
                        If PI_UriTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdUri.T_N_H_SUR_TNK).IsVisible = True
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin = l_UriSurTnk.TRK_TNK_KOMI
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.CanSelect = True
                                If l_UriSurTnk.TRK_TNK_KOMI <> 0 Then
                                    .InitRowIdx = rowIdUri.T_N_H_SUR_TNK
                                    .InitColIdx = FK08ColIdx.TrkTnk
                                End If
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdUri.T_N_H_SUR_TNK).IsVisible = True
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin = l_UriSurTnk.TRK_TNK_NUKI
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdUri.T_N_H_SUR_TNK).TrkTnk.CanSelect = True
                                If l_UriSurTnk.TRK_TNK_NUKI <> 0 Then
                                    .InitRowIdx = rowIdUri.T_N_H_SUR_TNK
                                    .InitColIdx = FK08ColIdx.TrkTnk
                                End If
                            End With
                        End If
                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If

            ' m_FK08Info is fully filled before the form is created. A new Form's DialogResult is
            ' None, so Abort here can only come from the FRM_FK08 constructor, and the function
            ' then returns -255 without showing anything.
            l_GvpFK08 = New FRM_FK08
            If l_GvpFK08.DialogResult = DialogResult.Abort Then
                GoTo LABEL_END
            End If

            l_GvpFK08.ShowDialog(PI_OwnerForm)

            ' Disposing and clearing the reference here keeps the Finally block from disposing it
            ' again. The Finally block still covers an exception thrown from ShowDialog.
            l_GvpFK08.Dispose()
            l_GvpFK08 = Nothing

            ' The selection comes back only through m_FK08Info, so a dialog closed without setting
            ' IsSelected gives return code 100 and leaves the output at 0.
            If m_FK08Info.IsSelected Then
                l_ReturnCode = 0
                PO_UriTnk = m_FK08Info.SelectedTnk
            Else
                l_ReturnCode = 100
            End If
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_GvpFK08 IsNot Nothing Then
                Try
                    l_GvpFK08.Dispose()
                    l_GvpFK08 = Nothing
                Catch ex As System.Exception
                End Try
            End If
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowUriTnkBox = l_ReturnCode
    End Function

    ''' <summary>
    ''' Currency version of ShowUriTnkBox using the two-row rowIdUri_Gai layout. One row holds the
    ''' M67 sales price for the unit flag, and an optional row holds the M54 price. Both are rounded
    ''' to the caller's digit count, and the currency code and digits are stored in m_FK08Info.
    ''' Return codes match ShowUriTnkBox.
    ''' </summary>
    Public Function ShowUriTnkBox_Gai(ByRef PI_OwnerForm As Form, _
                                  ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_TankaFl As String, _
                                  ByVal PI_TukaCd As String, _
                                  ByVal PI_TankaSyosuKeta As Integer, _
                                  ByVal PI_UriSur As Decimal, _
                                  ByVal PI_CaseSur As Decimal, _
                                  ByVal PI_UriJur As Decimal, _
                                  ByRef PO_UriTnk As Decimal) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_TokTnk As typMstTnk

        Dim l_UseKakeRate As Boolean = True

        Dim l_GvpFK08 As FRM_FK08 = Nothing

        Dim l_TukaTnk As typTukaTnk

        Try
            PO_UriTnk = 0
            With m_FK08Info
                .InitializeForUri_Gai(PI_TankaFl)
                .ZeiType = PI_UriTnkArg.ZeiType
                .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL
                .TukaCd = PI_TukaCd
                .GaiTankaKeta = PI_TankaSyosuKeta
            End With

            l_ErrResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If l_ErrResult = 0 Then
                If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                    l_UseKakeRate = False
                End If

                ' Read_M67_TUKA_TNK also returns 0 when no currency row exists and leaves zeros,
                ' so a missing currency price shows as 0. Only a read failure or an exception
                ' aborts here.
                l_ErrResult = Read_M67_TUKA_TNK(PI_TukaCd, _
                                                PI_HinCd, _
                                                PI_TankaFl, _
                                                l_TukaTnk, _
                                                l_Msg)
                If l_ErrResult <> 0 Then
                    GoTo LABEL_UNEXPECTED_ERROR
                End If

                ' The weight flag takes URI_JUR_TNK and the case flag URI_CASE_TNK; any other flag
                ' takes the quantity price URI_SUR_TNK.
                Select Case PI_TankaFl
                    Case "K"    '重量単価
                        With m_FK08Info.Rows(rowIdUri_Gai.HURI_TNK)
                            .TrkTnk.Kin = l_TukaTnk.URI_JUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_UriTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With

                    Case "C"    'ケース単価
                        With m_FK08Info.Rows(rowIdUri_Gai.HURI_TNK)
                            .TrkTnk.Kin = l_TukaTnk.URI_CASE_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_UriTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With

                    Case Else   '数量単価
                        With m_FK08Info.Rows(rowIdUri_Gai.HURI_TNK)
                            .TrkTnk.Kin = l_TukaTnk.URI_SUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_UriTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With

                End Select

            ElseIf l_ErrResult = 15 Then
                l_Msg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                        "単価計算ダイアログを表示できません。"
                GoTo LABEL_END

            Else
                GoTo LABEL_UNEXPECTED_ERROR
            End If

            ' The customer row always shows the *_NUKI price. Preselection and rate override
            ' follow the same rules as in ShowUriTnkBox.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                l_ErrResult = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, _
                                                     PI_HinCd, _
                                                     PI_TankaFl, _
                                                     l_TokTnk, _
                                                     l_Msg)
                If l_ErrResult = 0 Then
                    With m_FK08Info
                        .Rows(rowIdUri_Gai.T_H_TNK).IsVisible = True
                        .Rows(rowIdUri_Gai.T_H_TNK).TrkTnk.Kin = l_TokTnk.TRK_TNK_NUKI
                        .Rows(rowIdUri_Gai.T_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdUri_Gai.T_H_TNK).TrkTnk.Kin, PI_TankaSyosuKeta, PI_UriTnkArg.KNG_HSU_FL, False)
                        .Rows(rowIdUri_Gai.T_H_TNK).TrkTnk.CanSelect = True
                        If l_TokTnk.TRK_TNK_NUKI <> 0 Then
                            If l_TokTnk.M54_KAKE_RATE = 0 Then
                                .InitRowIdx = rowIdUri_Gai.T_H_TNK
                                .InitColIdx = FK08ColIdx.TrkTnk
                            Else
                                m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                                m_FK08Info.TokKakeRate = True
                            End If
                        ElseIf l_TokTnk.M54_KAKE_RATE <> 0 Then
                            m_FK08Info.TKA_KAKE_RATE = l_TokTnk.M54_KAKE_RATE
                            m_FK08Info.TokKakeRate = True
                        End If
                    End With

                ElseIf l_ErrResult = 15 Then
                    '何もしない
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            l_GvpFK08 = New FRM_FK08
            If l_GvpFK08.DialogResult = DialogResult.Abort Then
                GoTo LABEL_END
            End If

            l_GvpFK08.ShowDialog(PI_OwnerForm)

            l_GvpFK08.Dispose()
            l_GvpFK08 = Nothing

            If m_FK08Info.IsSelected Then
                l_ReturnCode = 0
                PO_UriTnk = m_FK08Info.SelectedTnk
            Else
                l_ReturnCode = 100
            End If
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_GvpFK08 IsNot Nothing Then
                Try
                    l_GvpFK08.Dispose()
                    l_GvpFK08 = Nothing
                Catch ex As System.Exception
                End Try
            End If
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowUriTnkBox_Gai = l_ReturnCode
    End Function

    ''' <summary>
    ''' Returns 0 and the first row's rate and prices for a customer, item, unit flag and company,
    ''' selected through gstrKaiCd. When ExecuteAdapter reports Inv, it returns 15, which every
    ''' caller treats as "no record". On any other failure or exception it returns -255 with text in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function Read_M54_TOKSK_HIN_TNK(ByVal PI_TokskCd As String, _
                                            ByVal PI_HinCd As String, _
                                            ByVal PI_TankaFl As String, _
                                            ByRef PO_Struct As typMstTnk, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M54 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' Clearing the outputs first means a 15 or -255 result leaves zeros in the structure
            ' and an empty message on success.
            PO_Struct.Initialize()

            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT "
            l_SQLStr = l_SQLStr & " THT.KAKE_RATE AS M54_KAKE_RATE, "
            l_SQLStr = l_SQLStr & " THT.URI_TNK_NUKI, THT.URI_TNK_KOMI "
            l_SQLStr = l_SQLStr & "FROM"
            l_SQLStr = l_SQLStr & " M54_TOKSK_HIN_TNK AS THT "

            l_SQLStr = l_SQLStr & "WHERE "
            ' Each value is embedded as a quoted literal with its single quotes doubled, so a code
            ' containing an apostrophe does not end the literal early.
            l_SQLStr = l_SQLStr & " THT.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " THT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " THT.TANKA_FL = '" & Replace(PI_TankaFl, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " THT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_Adapter_M54 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M54, "")

            ' Only Ok falls through to read row 0. Inv leaves PO_ErrMsg empty, so callers show no
            ' message for a missing record.
            Select Case l_Com07Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    l_ReturnCode = 15
                    GoTo LABEL_END
                Case Else
                    PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            ' CInt and CDec on a database NULL raise InvalidCastException. The Catch below turns
            ' that into -255 with the exception text.
            PO_Struct.M54_KAKE_RATE = CInt(l_Adapter_M54.Tables(0).Rows(0)("M54_KAKE_RATE"))
            PO_Struct.TRK_TNK_NUKI = CDec(l_Adapter_M54.Tables(0).Rows(0)("URI_TNK_NUKI"))
            PO_Struct.TRK_TNK_KOMI = CDec(l_Adapter_M54.Tables(0).Rows(0)("URI_TNK_KOMI"))

            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' Disposal has its own Try so that a failure while disposing cannot replace the return
            ' code or message already set.
            Try
                If l_Adapter_M54 IsNot Nothing Then
                    l_Adapter_M54.Dispose()
                    l_Adapter_M54 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        Read_M54_TOKSK_HIN_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Finds the quantity tier covering the given amount for a customer, delivery code, item and
    ''' unit flag. It takes the row with the smallest TO_SUR that is at least the absolute quantity.
    ''' For example, with tiers of 10, 50 and 100, a quantity of 30 uses the 50 row, and a quantity
    ''' of 200 matches nothing. Return codes follow Read_M54_TOKSK_HIN_TNK.
    ''' </summary>
    Private Function Read_M56_T_N_HIN_SUR_TNK(ByVal PI_TokskCd As String, _
                                              ByVal PI_NounyuCd As String, _
                                              ByVal PI_HinCd As String, _
                                              ByVal PI_TankaFl As String, _
                                              ByVal PI_UriSur As Decimal, _
                                              ByVal PI_CaseSur As Decimal, _
                                              ByVal PI_UriJur As Decimal, _
                                              ByRef PO_Struct As typMstTnk, _
                                              ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M56 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_Struct.Initialize()

            l_SQLStr = ""
            ' TOP 1 together with ORDER BY TO_SUR is what makes the smallest qualifying upper
            ' bound win.
            l_SQLStr = l_SQLStr & "SELECT TOP 1 "
            l_SQLStr = l_SQLStr & " TNHT.URI_TNK_NUKI, TNHT.URI_TNK_KOMI "
            l_SQLStr = l_SQLStr & "FROM "
            l_SQLStr = l_SQLStr & " M56_T_N_HIN_SUR_TNK AS TNHT "

            l_SQLStr = l_SQLStr & "WHERE "
            l_SQLStr = l_SQLStr & " TNHT.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " TNHT.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " TNHT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " TNHT.TANKA_FL = '" & Replace(PI_TankaFl, "'", "''") & "' AND "

            ' The unit flag chooses which amount to compare: case quantity for "C", weight for
            ' "K", and sales quantity otherwise. Math.Abs makes a negative quantity such as -30
            ' match the same tier as 30.
            Select Case PI_TankaFl
                Case "C"
                    l_SQLStr = l_SQLStr & " TNHT.TO_SUR >= " & CStr(Math.Abs(PI_CaseSur)) & " AND "
                Case "K"
                    l_SQLStr = l_SQLStr & " TNHT.TO_SUR >= " & CStr(Math.Abs(PI_UriJur)) & " AND "
                Case Else
                    l_SQLStr = l_SQLStr & " TNHT.TO_SUR >= " & CStr(Math.Abs(PI_UriSur)) & " AND "
            End Select
            l_SQLStr = l_SQLStr & " TNHT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_SQLStr = l_SQLStr & "ORDER BY "
            l_SQLStr = l_SQLStr & " TNHT.TO_SUR "

            l_Adapter_M56 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M56, "")

            Select Case l_Com07Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    l_ReturnCode = 15
                    GoTo LABEL_END
                Case Else
                    PO_ErrMsg = "得意先納入先商品数量別単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            PO_Struct.TRK_TNK_NUKI = CDec(l_Adapter_M56.Tables(0).Rows(0)("URI_TNK_NUKI"))
            PO_Struct.TRK_TNK_KOMI = CDec(l_Adapter_M56.Tables(0).Rows(0)("URI_TNK_KOMI"))

            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If l_Adapter_M56 IsNot Nothing Then
                    l_Adapter_M56.Dispose()
                    l_Adapter_M56 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        Read_M56_T_N_HIN_SUR_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Returns the single M67 sales price column that matches the unit flag, for the currency code,
    ''' item and company. It returns 15 when no row is reported, so GetUriTnk_Gai can tell that no
    ''' currency price exists.
    ''' </summary>
    Private Function ReadUri_M67_TUKA_TNK(ByVal PI_TukaCd As String, _
                                ByVal PI_HinCd As String, _
                                ByVal PI_TankaFl As String, _
                                ByRef PO_Struct As typMstTnk, _
                                ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M67 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_Struct.Initialize()

            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT "
            ' Each choice is aliased to TRK_TNK_NUKI, so the code that reads the row stays the
            ' same whichever column was selected.
            Select Case PI_TankaFl
                Case "K"
                    l_SQLStr = l_SQLStr & " M67.URI_JUR_TNK AS TRK_TNK_NUKI "
                Case "C"
                    l_SQLStr = l_SQLStr & " M67.URI_CASE_TNK AS TRK_TNK_NUKI "
                Case Else
                    l_SQLStr = l_SQLStr & " M67.URI_SUR_TNK AS TRK_TNK_NUKI "
            End Select          '半角スペースが必須
            l_SQLStr = l_SQLStr & "FROM"
            l_SQLStr = l_SQLStr & " M67_TUKA_TNK AS M67 "

            l_SQLStr = l_SQLStr & "WHERE "
            l_SQLStr = l_SQLStr & " M67.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_Adapter_M67 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M67, "")

            Select Case l_Com07Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    l_ReturnCode = 15
                    GoTo LABEL_END
                Case Else
                    PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            PO_Struct.TRK_TNK_NUKI = CDec(l_Adapter_M67.Tables(0).Rows(0)("TRK_TNK_NUKI"))
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If l_Adapter_M67 IsNot Nothing Then
                    l_Adapter_M67.Dispose()
                    l_Adapter_M67 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        ReadUri_M67_TUKA_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Purchase counterpart of ReadUri_M67_TUKA_TNK. Only "K" has its own column. Every other flag,
    ''' including "C", reads the quantity purchase price SIR_SUR_TNK.
    ''' </summary>
    Private Function ReadSir_M67_TUKA_TNK(ByVal PI_TukaCd As String, _
                                ByVal PI_HinCd As String, _
                                ByVal PI_TankaFl As String, _
                                ByRef PO_Struct As typMstTnk, _
                                ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M67 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_Struct.Initialize()

            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT "
            Select Case PI_TankaFl
                Case "K"
                    l_SQLStr = l_SQLStr & " M67.SIR_JUR_TNK AS TRK_TNK_NUKI "
                Case Else
                    l_SQLStr = l_SQLStr & " M67.SIR_SUR_TNK AS TRK_TNK_NUKI "
            End Select          '半角スペースが必須
            l_SQLStr = l_SQLStr & "FROM"
            l_SQLStr = l_SQLStr & " M67_TUKA_TNK AS M67 "

            l_SQLStr = l_SQLStr & "WHERE "
            l_SQLStr = l_SQLStr & " M67.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_Adapter_M67 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M67, "")

            Select Case l_Com07Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    l_ReturnCode = 15
                    GoTo LABEL_END
                Case Else
                    PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            PO_Struct.TRK_TNK_NUKI = CDec(l_Adapter_M67.Tables(0).Rows(0)("TRK_TNK_NUKI"))
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If l_Adapter_M67 IsNot Nothing Then
                    l_Adapter_M67.Dispose()
                    l_Adapter_M67 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        ReadSir_M67_TUKA_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Reads every M67 column for the currency code, item and company into a typTukaTnk. Unlike the
    ''' other readers, it returns 0 both when a row is found and when none is, leaving the structure
    ''' zeroed in the latter case. Only a failed query or an exception gives -255.
    ''' </summary>
    Private Function Read_M67_TUKA_TNK(ByVal PI_TukaCd As String, _
                                ByVal PI_HinCd As String, _
                                ByVal PI_TankaFl As String, _
                                ByRef PO_Struct As typTukaTnk, _
                                ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M67 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_Struct.Initialize()

            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT * "
            l_SQLStr = l_SQLStr & "FROM"
            l_SQLStr = l_SQLStr & " M67_TUKA_TNK AS M67 "

            l_SQLStr = l_SQLStr & "WHERE "
            l_SQLStr = l_SQLStr & " M67.TUKA_CD = '" & Replace(PI_TukaCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " M67.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_Adapter_M67 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M67, "")

            Select Case l_Com07Err
                ' Inv is treated like Ok, so the Rows.Count check is what keeps an empty result
                ' from raising an exception at row 0.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    If l_Adapter_M67.Tables(0).Rows.Count > 0 Then
                        ' The code values are trimmed, so padded database values come back without
                        ' trailing spaces.
                        PO_Struct.TUKA_CD = CStr(l_Adapter_M67.Tables(0).Rows(0)("TUKA_CD")).Trim
                        PO_Struct.HIN_CD = CStr(l_Adapter_M67.Tables(0).Rows(0)("HIN_CD")).Trim
                        PO_Struct.URI_SUR_TNK = CDec(l_Adapter_M67.Tables(0).Rows(0)("URI_SUR_TNK"))
                        PO_Struct.URI_JUR_TNK = CDec(l_Adapter_M67.Tables(0).Rows(0)("URI_JUR_TNK"))
                        PO_Struct.URI_CASE_TNK = CDec(l_Adapter_M67.Tables(0).Rows(0)("URI_CASE_TNK"))
                        PO_Struct.SIR_SUR_TNK = CDec(l_Adapter_M67.Tables(0).Rows(0)("SIR_SUR_TNK"))
                        PO_Struct.SIR_JUR_TNK = CDec(l_Adapter_M67.Tables(0).Rows(0)("SIR_JUR_TNK"))
                    End If

                Case Else
                    PO_ErrMsg = "通貨別単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If l_Adapter_M67 IsNot Nothing Then
                    l_Adapter_M67.Dispose()
                    l_Adapter_M67 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        Read_M67_TUKA_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Purchase price lookup. A non-zero M55 supplier price is used as is, without the rate.
    ''' Otherwise the item-master column chosen by TKA_SYURUI and the unit flag is multiplied by the
    ''' rate and rounded with gKetaTANKA_SYOSU_DISP. The optional argument defaults to NotNeed, so
    ''' the rate stays 100 unless a caller passes Need.
    ''' </summary>
    Public Function GetSirTnk(ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                              ByVal PI_HinCd As String, _
                              ByVal PI_TankaFl As String, _
                              ByRef PO_SirTnk As Decimal, _
                              Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_HinResult As Integer
        Dim l_TrkTnk As Decimal

        Dim l_ErrResult As Integer
        Dim l_SirTnk As typMstTnk

        Dim l_KakeRate As Integer = 100
        Dim l_UseKakeRate As Boolean = True
        Dim l_IsTnkDetermined As Boolean = False

        Dim l_KakeRateLoadedFromHinMaster As Boolean = False

        Try
            PO_SirTnk = 0

            '==========================================================================
            '掛率適用有無
            '==========================================================================
            If IsNothing(PI_KakerituYouhi) Then
                l_HinResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                If l_HinResult = 0 Then
                    If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                        l_UseKakeRate = False
                    End If
                End If
                l_KakeRateLoadedFromHinMaster = True
            Else
                ' Here NotNeed is both the default and the value that switches the rate off. A
                ' caller that wants TKA_KAKE_RATE applied must pass Need explicitly.
                If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
                    l_UseKakeRate = False
                End If
            End If

            '==========================================================================
            '掛率の取得
            '==========================================================================
            If l_UseKakeRate Then
                l_KakeRate = PI_SirTnkArg.TKA_KAKE_RATE
            End If

            '==========================================================================
            '仕入先別商品単価
            '==========================================================================
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
                If l_IsTnkDetermined = False Then
                    ' The M55 read is skipped when SIRHIN_TANKA_KBN is below SirHin, and a zero
                    ' price in the found row falls through to the item master.
                    l_ErrResult = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, _
                                                         PI_HinCd, _
                                                         PI_TankaFl, _
                                                         l_SirTnk, _
                                                         l_Msg)
                    If l_ErrResult = 0 Then
                        If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                            If l_SirTnk.TRK_TNK_KOMI <> 0 Then
                                l_TrkTnk = l_SirTnk.TRK_TNK_KOMI
                                l_IsTnkDetermined = True
                            End If
                        Else
                            If l_SirTnk.TRK_TNK_NUKI <> 0 Then
                                l_TrkTnk = l_SirTnk.TRK_TNK_NUKI
                                l_IsTnkDetermined = True
                            End If
                        End If

                    ElseIf l_ErrResult = 15 Then
                        '何もしない

                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If

            '==========================================================================
            '品単価
            '==========================================================================
            If l_IsTnkDetermined = False Then
                ' The item master is read only if the rate step has not already loaded it.
                If l_KakeRateLoadedFromHinMaster = False Then
                    l_HinResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                End If
                If l_HinResult = 0 Then
                    Select Case PI_TankaFl
                        ' For weight prices, the standard cost with tax uses 0 rather than a
                        ' master column; the tax-excluded standard cost uses HGEN_JUR_TNK_NUKI.
                        Case "K"        '重量単価
                            If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_JUR_TNK_KOMI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunSir
                                        l_TrkTnk = gusrFK02_Hin.HSIR_JUR_TNK_KOMI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = 0
                                End Select
                            Else
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_JUR_TNK_NUKI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunSir
                                        l_TrkTnk = gusrFK02_Hin.HSIR_JUR_TNK_NUKI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = gusrFK02_Hin.HGEN_JUR_TNK_NUKI * l_KakeRate / 100
                                End Select
                            End If
                            l_IsTnkDetermined = True

                        ' For case prices only the standard sales column exists. HyojunSir matches
                        ' no branch, and HyojunGenka gives 0, so both leave the price at 0.
                        Case "C"        'ケース単価
                            If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_CASE_TNK_KOMI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = 0
                                End Select
                            Else
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_CASE_TNK_NUKI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = 0
                                End Select
                            End If
                            l_IsTnkDetermined = True

                        ' For quantity prices, the tax-excluded standard cost takes HGEN_TNK_NUKI
                        ' × rate / 100; with tax it is 0.
                        Case Else       '数量単価
                            If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_TNK_KOMI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunSir
                                        l_TrkTnk = gusrFK02_Hin.HSIR_TNK_KOMI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = 0
                                End Select
                            Else
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        l_TrkTnk = gusrFK02_Hin.HURI_TNK_NUKI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunSir
                                        l_TrkTnk = gusrFK02_Hin.HSIR_TNK_NUKI * l_KakeRate / 100
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        l_TrkTnk = gusrFK02_Hin.HGEN_TNK_NUKI * l_KakeRate / 100
                                End Select
                            End If
                            l_IsTnkDetermined = True
                    End Select
                ElseIf l_HinResult = 15 Then
                    ' A missing item gives price 0 with return code 0, as in GetUriTnk.
                    l_TrkTnk = 0
                    l_IsTnkDetermined = True
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            ' Every decided price, including a fixed M55 price, is rounded with
            ' gKetaTANKA_SYOSU_DISP and KNG_HSU_FL before it is returned.
            l_TrkTnk = COM07_RoundDecimal(l_TrkTnk, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

            PO_SirTnk = l_TrkTnk
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        GetSirTnk = l_ReturnCode
    End Function

    ''' <summary>
    ''' Currency purchase lookup. A non-zero M55 price, always *_NUKI, wins; otherwise the M67
    ''' purchase price for the unit flag is multiplied by the rate. The result is rounded to
    ''' PI_TankaSyosuKeta, and a missing or zero currency price gives 0 with return code 0. No M55
    ''' rate exists, so the caller's rate is the only one applied.
    ''' </summary>
    Public Function GetSirTnk_Gai(ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_TankaFl As String, _
                                  ByVal PI_TukaCd As String, _
                                  ByVal PI_TankaSyosuKeta As Integer, _
                                  ByRef PO_SirTnk As Decimal, _
                                  Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_SirTnk As typMstTnk
        Dim l_TukaSirTnk As typMstTnk

        Dim l_KakeRate As Integer = 100
        Dim l_UseKakeRate As Boolean = True
        Dim l_IsTnkDetermined As Boolean = False

        Dim l_TrkTnk As Decimal

        Try
            PO_SirTnk = 0

            '==========================================================================
            '掛率適用有無
            '==========================================================================
            If IsNothing(PI_KakerituYouhi) Then
                If FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0) = 0 Then
                    If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                        l_UseKakeRate = False
                    End If
                End If
            Else
                If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
                    l_UseKakeRate = False
                End If
            End If

            '==========================================================================
            '掛率の取得
            '==========================================================================
            If l_UseKakeRate Then
                l_KakeRate = PI_SirTnkArg.TKA_KAKE_RATE
            End If

            '==========================================================================
            '仕入先別商品単価
            '==========================================================================
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
                If l_IsTnkDetermined = False Then
                    l_ErrResult = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, _
                                                         PI_HinCd, _
                                                         PI_TankaFl, _
                                                         l_SirTnk, _
                                                         l_Msg)
                    If l_ErrResult = 0 Then
                        ' ZeiType is not consulted; only the tax-excluded supplier price counts.
                        If l_SirTnk.TRK_TNK_NUKI <> 0 Then
                            l_TrkTnk = l_SirTnk.TRK_TNK_NUKI
                            l_IsTnkDetermined = True
                        End If

                    ElseIf l_ErrResult = 15 Then
                        '何もしない
                    Else
                        GoTo LABEL_UNEXPECTED_ERROR
                    End If
                End If
            End If

            '==========================================================================
            '通貨単価
            '==========================================================================
            If l_IsTnkDetermined = False Then
                l_ErrResult = ReadSir_M67_TUKA_TNK(PI_TukaCd, _
                                                   PI_HinCd, _
                                                   PI_TankaFl, _
                                                   l_TukaSirTnk, _
                                                   l_Msg)
                If l_ErrResult = 0 Then
                    If l_TukaSirTnk.TRK_TNK_NUKI <> 0 Then
                        ' For example, 8.40 × 90 / 100 gives 7.56 before rounding.
                        l_TrkTnk = l_TukaSirTnk.TRK_TNK_NUKI * l_KakeRate / 100
                        l_IsTnkDetermined = True
                    End If

                ElseIf l_ErrResult = 15 Then
                    '通貨単価なし
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            l_TrkTnk = COM07_RoundDecimal(l_TrkTnk, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)

            PO_SirTnk = l_TrkTnk
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        GetSirTnk_Gai = l_ReturnCode
    End Function

    ''' <summary>
    ''' Copies the item master's TANI_JUR field into PO_SirTnk without rounding. It gives 0 with
    ''' return code 0 when the item is missing and -255 when the read fails.
    ''' </summary>
    Public Function GetTnJyu(ByVal PI_HinCd As String, _
                             ByRef PO_SirTnk As Decimal) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_HinResult As Integer
        Dim l_TrkTnk As Decimal

        Try
            PO_SirTnk = 0

            l_HinResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If l_HinResult = 0 Then
                l_TrkTnk = gusrFK02_Hin.TANI_JUR

            ElseIf l_HinResult = 15 Then
                l_TrkTnk = 0

            Else
                GoTo LABEL_UNEXPECTED_ERROR
            End If

            PO_SirTnk = l_TrkTnk
            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        GetTnJyu = l_ReturnCode
    End Function

    ''' <summary>
    ''' Fills the four-row purchase layout from the item master and M55, shows FRM_FK08 modally and
    ''' returns the chosen price. Kin values are raw master prices rounded with
    ''' gKetaTANKA_SYOSU_DISP; the rate is only stored and flagged per row. Return codes match
    ''' ShowUriTnkBox: 0 when a price is selected, 100 when none is, and -255 on a missing item,
    ''' read failure, exception or Abort.
    ''' </summary>
    Public Function ShowSirTnkBox(ByRef PI_OwnerForm As Form, _
                                  ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                  ByVal PI_HinCd As String, _
                                  ByVal PI_TankaFl As String, _
                                  ByRef PO_SirTnk As Decimal) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_SirTnk As typMstTnk

        Dim l_UseKakeRate As Boolean = True

        Dim l_GvpFK08 As FRM_FK08 = Nothing

        Try
            PO_SirTnk = 0
            With m_FK08Info
                .InitializeForSir(PI_TankaFl)
                .ZeiType = PI_SirTnkArg.ZeiType
                .TKA_KAKE_RATE = PI_SirTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_SirTnkArg.KNG_HSU_FL
            End With

            l_ErrResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If l_ErrResult = 0 Then
                If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                    l_UseKakeRate = False
                End If
                Select Case PI_TankaFl
                    Case "K"    '重量単価
                        If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_JUR_TNK_KOMI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = gusrFK02_Hin.HSIR_JUR_TNK_KOMI
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.CanSelect = True
                                ' In this weight-with-tax branch, HGEN_TNK is not assigned a
                                ' master value. It keeps the 0 from InitializeForSir and is still
                                ' marked selectable.
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_JUR_TNK_NUKI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = gusrFK02_Hin.HSIR_JUR_TNK_NUKI
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = gusrFK02_Hin.HGEN_JUR_TNK_NUKI
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                    ' For case prices only the standard sales row is filled. The purchase and cost
                    ' rows keep 0 with CanSelect False, yet TKA_SYURUI can still preselect one of
                    ' them.
                    Case "C"    'ケース単価
                        If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_CASE_TNK_KOMI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_CASE_TNK_NUKI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                    Case Else   '数量単価
                        If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_KOMI
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.CanSelect = True
                                ' For quantity prices with tax, the standard cost row is set to 0
                                ' explicitly, matching GetSirTnk's Komi branch.
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = 0
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        Else
                            With m_FK08Info
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HURI_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HURI_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_NUKI
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HSIR_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HSIR_TNK).TrkTnk.CanSelect = True
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = gusrFK02_Hin.HGEN_TNK_NUKI
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.HGEN_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.IsUseKakeRate = l_UseKakeRate
                                .Rows(rowIdSir.HGEN_TNK).TrkTnk.CanSelect = True
                                Select Case PI_SirTnkArg.TKA_SYURUI
                                    Case genmSirskTkaSyurui.HyojunUri
                                        .InitRowIdx = rowIdSir.HURI_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunSir
                                        .InitRowIdx = rowIdSir.HSIR_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                    Case genmSirskTkaSyurui.HyojunGenka
                                        .InitRowIdx = rowIdSir.HGEN_TNK
                                        .InitColIdx = FK08ColIdx.TrkTnk
                                End Select
                            End With
                        End If

                End Select

            ElseIf l_ErrResult = 15 Then
                l_Msg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                        "単価計算ダイアログを表示できません。"
                GoTo LABEL_END

            Else
                GoTo LABEL_UNEXPECTED_ERROR
            End If

            ' A supplier record makes its row visible and selectable even at price 0. A non-zero
            ' price also becomes the preselection, overriding TKA_SYURUI, just as M55 wins in
            ' GetSirTnk.
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
                l_ErrResult = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, _
                                                     PI_HinCd, _
                                                     PI_TankaFl, _
                                                     l_SirTnk, _
                                                     l_Msg)
                If l_ErrResult = 0 Then
                    If PI_SirTnkArg.ZeiType = FK08ZeiType.Komi Then
                        With m_FK08Info
                            .Rows(rowIdSir.S_H_TNK).IsVisible = True
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.Kin = l_SirTnk.TRK_TNK_KOMI
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.S_H_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.CanSelect = True
                            If l_SirTnk.TRK_TNK_KOMI <> 0 Then
                                .InitRowIdx = rowIdSir.S_H_TNK
                                .InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    Else
                        With m_FK08Info
                            .Rows(rowIdSir.S_H_TNK).IsVisible = True
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.Kin = l_SirTnk.TRK_TNK_NUKI
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir.S_H_TNK).TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                            .Rows(rowIdSir.S_H_TNK).TrkTnk.CanSelect = True
                            If l_SirTnk.TRK_TNK_NUKI <> 0 Then
                                .InitRowIdx = rowIdSir.S_H_TNK
                                .InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    End If
                ElseIf l_ErrResult = 15 Then
                    '何もしない
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            ' As in ShowUriTnkBox, a new form whose DialogResult is already Abort is not shown,
            ' and the function returns -255 without a message.
            l_GvpFK08 = New FRM_FK08
            If l_GvpFK08.DialogResult = DialogResult.Abort Then
                GoTo LABEL_END
            End If

            l_GvpFK08.ShowDialog(PI_OwnerForm)

            l_GvpFK08.Dispose()
            l_GvpFK08 = Nothing

            ' The choice is read back from m_FK08Info; 100 means the dialog closed without setting
            ' IsSelected.
            If m_FK08Info.IsSelected Then
                l_ReturnCode = 0
                PO_SirTnk = m_FK08Info.SelectedTnk
            Else
                l_ReturnCode = 100
            End If
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_GvpFK08 IsNot Nothing Then
                Try
                    l_GvpFK08.Dispose()
                    l_GvpFK08 = Nothing
                Catch ex As System.Exception
                End Try
            End If
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowSirTnkBox = l_ReturnCode
    End Function

    ''' <summary>
    ''' Returns 0 and the first row's tax-excluded and tax-included supplier prices for a supplier,
    ''' item, unit flag and company. It returns 15 when ExecuteAdapter reports Inv, and -255 with
    ''' text in PO_ErrMsg on other failures or exceptions. The prices go into the TRK_TNK fields,
    ''' and M54_KAKE_RATE stays 0.
    ''' </summary>
    Private Function Read_M55_SIRSK_HIN_TNK(ByVal PI_SirskCd As String, _
                                    ByVal PI_HinCd As String, _
                                    ByVal PI_TankaFl As String, _
                                    ByRef PO_Struct As typMstTnk, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Com07Err As Com01Def.Com01Err

        Dim l_SQLStr As String
        Dim l_Adapter_M55 As System.Data.DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_Struct.Initialize()

            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT "
            l_SQLStr = l_SQLStr & " SHT.SIR_TNK_NUKI, SHT.SIR_TNK_KOMI "
            l_SQLStr = l_SQLStr & "FROM"
            l_SQLStr = l_SQLStr & " M55_SIRSK_HIN_TNK AS SHT "

            l_SQLStr = l_SQLStr & "WHERE "
            l_SQLStr = l_SQLStr & " SHT.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " SHT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " SHT.TANKA_FL = '" & Replace(PI_TankaFl, "'", "''") & "' AND "
            l_SQLStr = l_SQLStr & " SHT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            l_Adapter_M55 = New System.Data.DataSet
            l_Com07Err = gcnnMain.ExecuteAdapter(l_SQLStr, l_Adapter_M55, "")

            Select Case l_Com07Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    l_ReturnCode = 15
                    GoTo LABEL_END
                Case Else
                    PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                    GoTo LABEL_END
            End Select

            ' As in the M54 reader, a NULL price column raises in CDec and ends up as -255 with
            ' the exception text.
            PO_Struct.TRK_TNK_NUKI = CDec(l_Adapter_M55.Tables(0).Rows(0)("SIR_TNK_NUKI"))
            PO_Struct.TRK_TNK_KOMI = CDec(l_Adapter_M55.Tables(0).Rows(0)("SIR_TNK_KOMI"))

            l_ReturnCode = 0
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If l_Adapter_M55 IsNot Nothing Then
                    l_Adapter_M55.Dispose()
                    l_Adapter_M55 = Nothing
                End If
            Catch ex As System.Exception
            End Try
        End Try

        Read_M55_SIRSK_HIN_TNK = l_ReturnCode
    End Function

    ''' <summary>
    ''' Currency version of ShowSirTnkBox using the three-row rowIdSir_Gai layout. It fills currency
    ''' sales and purchase rows from one M67 read and an optional supplier row from M55. Every price
    ''' is rounded to the caller's digit count, and the currency code and digits are stored in
    ''' m_FK08Info. Return codes match ShowSirTnkBox.
    ''' </summary>
    Public Function ShowSirTnkBox_Gai(ByRef PI_OwnerForm As Form, _
                                      ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                      ByVal PI_HinCd As String, _
                                      ByVal PI_TankaFl As String, _
                                      ByVal PI_TukaCd As String, _
                                      ByVal PI_TankaSyosuKeta As Integer, _
                                      ByRef PO_SirTnk As Decimal) As Integer

        Dim l_ReturnCode As Integer = -255
        Dim l_Msg As String = ""

        Dim l_ErrResult As Integer
        Dim l_SirTnk As typMstTnk

        Dim l_UseKakeRate As Boolean = True

        Dim l_GvpFK08 As FRM_FK08 = Nothing

        Dim l_TukaSirTnk As typTukaTnk

        Try
            PO_SirTnk = 0
            With m_FK08Info
                .InitializeForSir_Gai(PI_TankaFl)
                .ZeiType = PI_SirTnkArg.ZeiType
                .TKA_KAKE_RATE = PI_SirTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_SirTnkArg.KNG_HSU_FL
                .TukaCd = PI_TukaCd
                .GaiTankaKeta = PI_TankaSyosuKeta
            End With

            l_ErrResult = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
            If l_ErrResult = 0 Then
                If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                    l_UseKakeRate = False
                End If
                ' As in ShowUriTnkBox_Gai, a missing currency row still returns 0 and shows zero
                ' prices; only a failed read aborts.
                l_ErrResult = Read_M67_TUKA_TNK(PI_TukaCd, _
                                                PI_HinCd, _
                                                PI_TankaFl, _
                                                l_TukaSirTnk, _
                                                l_Msg)
                If l_ErrResult <> 0 Then
                    GoTo LABEL_UNEXPECTED_ERROR
                End If

                ' Only "K" takes the weight columns. Every other flag, including "C", fills both
                ' rows from the quantity prices URI_SUR_TNK and SIR_SUR_TNK.
                Select Case PI_TankaFl
                    Case "K"    '重量単価
                        With m_FK08Info.Rows(rowIdSir_Gai.HURI_TNK)
                            .TrkTnk.Kin = l_TukaSirTnk.URI_JUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With
                        With m_FK08Info.Rows(rowIdSir_Gai.HSIR_TNK)
                            .TrkTnk.Kin = l_TukaSirTnk.SIR_JUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With

                    Case Else   '数量単価
                        With m_FK08Info.Rows(rowIdSir_Gai.HURI_TNK)
                            .TrkTnk.Kin = l_TukaSirTnk.URI_SUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With
                        With m_FK08Info.Rows(rowIdSir_Gai.HSIR_TNK)
                            .TrkTnk.Kin = l_TukaSirTnk.SIR_SUR_TNK
                            .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)
                            .TrkTnk.IsUseKakeRate = l_UseKakeRate
                            .TrkTnk.CanSelect = True
                        End With

                End Select

            ElseIf l_ErrResult = 15 Then
                l_Msg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                        "単価計算ダイアログを表示できません。"
                GoTo LABEL_END

            Else
                GoTo LABEL_UNEXPECTED_ERROR
            End If

            ' The supplier row always shows the *_NUKI price, and a non-zero price becomes the
            ' preselection over the default currency purchase row.
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
                l_ErrResult = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, _
                                                     PI_HinCd, _
                                                     PI_TankaFl, _
                                                     l_SirTnk, _
                                                     l_Msg)
                If l_ErrResult = 0 Then
                    With m_FK08Info
                        .Rows(rowIdSir_Gai.S_H_TNK).IsVisible = True
                        .Rows(rowIdSir_Gai.S_H_TNK).TrkTnk.Kin = l_SirTnk.TRK_TNK_NUKI
                        .Rows(rowIdSir_Gai.S_H_TNK).TrkTnk.Kin = COM07_RoundDecimal(.Rows(rowIdSir_Gai.S_H_TNK).TrkTnk.Kin, PI_TankaSyosuKeta, PI_SirTnkArg.KNG_HSU_FL, False)
                        .Rows(rowIdSir_Gai.S_H_TNK).TrkTnk.CanSelect = True
                        If l_SirTnk.TRK_TNK_NUKI <> 0 Then
                            .InitRowIdx = rowIdSir_Gai.S_H_TNK
                            .InitColIdx = FK08ColIdx.TrkTnk
                        End If
                    End With
                ElseIf l_ErrResult = 15 Then
                    '何もしない
                Else
                    GoTo LABEL_UNEXPECTED_ERROR
                End If
            End If

            ' The form is created only after m_FK08Info is complete; an Abort set during
            ' construction skips the dialog and returns -255.
            l_GvpFK08 = New FRM_FK08
            If l_GvpFK08.DialogResult = DialogResult.Abort Then
                GoTo LABEL_END
            End If

            l_GvpFK08.ShowDialog(PI_OwnerForm)

            l_GvpFK08.Dispose()
            l_GvpFK08 = Nothing

            ' As in the other Show functions, the result depends entirely on what m_FK08Info holds
            ' after ShowDialog returns.
            If m_FK08Info.IsSelected Then
                l_ReturnCode = 0
                PO_SirTnk = m_FK08Info.SelectedTnk
            Else
                l_ReturnCode = 100
            End If
            GoTo LABEL_END

LABEL_UNEXPECTED_ERROR:
LABEL_END:
        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            l_Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If l_GvpFK08 IsNot Nothing Then
                Try
                    l_GvpFK08.Dispose()
                    l_GvpFK08 = Nothing
                Catch ex As System.Exception
                End Try
            End If
            If l_Msg <> "" Then
                MessageBox.Show(l_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowSirTnkBox_Gai = l_ReturnCode
    End Function

End Module
