' Defines the search and print options shared across the program. Three enums cover the issued,
' decimal-zero and check-mark choices. The Joken structure carries both the list filters and the
' printing options, and a module-level StringBuilder receives the WHERE fragments from
' SubMakeJokenSql. Joken.Initialize sets defaults and calls ReadUnyo_Kyoyu for the stored print
' options.
Option Explicit On
Imports CASTCommon
Partial Module QuotationQueries

    ''' <summary>
    ''' All adds no condition in SubMakeJokenSql, while Yet and Already map to DEN_GAI_FL '0' and
    ''' '1'.
    ''' </summary>
    Public Enum enmHakkoKbn
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' WriteUnyo_Kyoyu saves these values as integer text, and ReadUnyo_Kyoyu reads them back
    ''' through CType.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0
        Zero = 1
    End Enum

    ''' <summary>
    ''' All adds no condition, while MarkOn and MarkOff map to CHECK_MK 1 and 0.
    ''' </summary>
    Public Enum enmMark
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    Public Structure Joken
        Public HakkoKbn As enmHakkoKbn
        Public MDataNo As String
        Public ChgYmdFr As String
        Public ChgYmdTo As String
        Public UseSignGazo As Boolean
        Public SurInjiDecZero As enmInjiDecimalZero
        Public JurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public InjiHinCd As Boolean
        Public InjiHinNm2 As Boolean
        Public MitNoFr As String
        Public MitNoTo As String
        Public MitYmdFr As String
        Public MitYmdTo As String
        Public TokskCd As String
        Public TokskNm_Like As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        Public Tekiyou_Like As String
        Public HinCd As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String
        Public Mark As enmMark
        Public Inpman As String
        Public SortTokskCd As Boolean

        ''' -------------------------------------------------------------------------------
        ''' <summary>
        '''     構造体の初期化(全項目) </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -------------------------------------------------------------------------------
        Public Sub Initialize()

            ' By default, only quotations that are not yet issued are listed.
            Me.HakkoKbn = enmHakkoKbn.Yet
            Me.MDataNo = ""
            Me.ChgYmdFr = ""
            Me.ChgYmdTo = ""
            Me.UseSignGazo = False
            Me.InjiHinCd = True
            Me.InjiHinNm2 = True
            Me.SurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.JurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.TankaInjiDecZero = enmInjiDecimalZero.Nasi
            ' ReadUnyo_Kyoyu writes into the module-level m_Joken, not into Me, so the stored
            ' settings replace the defaults above only when Initialize is called on m_Joken
            ' itself.
            ReadUnyo_Kyoyu()
            Me.MitNoFr = ""
            Me.MitNoTo = ""
            Me.MitYmdFr = ""
            Me.MitYmdTo = ""
            Me.TokskCd = ""
            Me.TokskNm_Like = ""
            ' The office code starts as the login office only when gunyKNSK_INIT_JIGYOU is
            ' LoginJigyou. Otherwise it stays empty and adds no condition.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            Me.BukaCd = ""
            Me.TanCd = ""
            Me.Tekiyou_Like = ""
            Me.HinCd = ""
            Me.HinNm_Like = ""
            Me.Kenmei_Like = ""
            Me.Bikou_Like = ""
            Me.Mark = enmMark.All
            Me.Inpman = ""
            Me.SortTokskCd = False
        End Sub

    End Structure

    ''' <summary>
    ''' Shared between calls, and cleared by SubMakeJokenSql before each rebuild.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder


End Module
