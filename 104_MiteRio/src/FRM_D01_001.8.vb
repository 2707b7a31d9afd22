' Handles the function keys of the quote entry screen and prepares its header controls and detail
' grid. F5 commits according to the current mode, F6 to F9 switch modes, F10 fills the shared copy
' settings and opens a copy dialog, and F11 opens or closes the header panel. The helper routines
' set input limits on the header fields, load the two fixed combo lists, register named cell
' styles on spd1 and build the field layout in m_SpdInfo. The CellStyleNm values in that layout
' refer by name to the styles registered here. Each helper reports through a ByRef message and a 0
' / -255 result, which stays at -255 until every step succeeds.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.CtlDef
Imports MiteRio.FKDef

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "モード毎処理"

#Region "[F5] 登録・確定"
    ''' <summary>
    ''' [F5]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' The mode alone picks the action. Only the three second-stage modes (Add_2, Edit_2,
        ' Delete_2) commit, so pressing F5 in a mode such as Edit_1 or Delete_1 does nothing.
        Select Case m_Mode
            Case MyMode.Add_2
                SubDataInsert()
            Case MyMode.Edit_2
                SubDataUpdate()
            Case MyMode.Delete_2
                SubDataDelete()
            Case Else
        End Select

    End Sub
#End Region

#Region "[F6] 見積登録モードの初期化"
    ''' <summary>
    ''' [F6]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        ' Hands straight to SubModeInit, with no check or message of its own, even if the screen
        ' holds unsaved input.
        SubModeInit()
    End Sub
#End Region

#Region "[F7] 新規作成モードへの移行"
    ''' <summary>
    ''' [F7]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        SubModeAdd_1()
    End Sub
#End Region

#Region "[F8] 編集モードへの移行"
    ''' <summary>
    ''' [F8]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        ' Edit and delete share SubModeEdit_1. The mode argument tells them apart: Edit_1 here,
        ' Delete_1 under F9.
        SubModeEdit_1(MyMode.Edit_1)
    End Sub
#End Region

#Region "[F9] 見積削除実行"
    ''' <summary>
    ''' [F9]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        ' Same entry as F8, but Delete_1 selects the delete path, which F5 commits once the mode
        ' is Delete_2.
        SubModeEdit_1(MyMode.Delete_1)
    End Sub
#End Region

#Region "[F10] 見積コピー実行"
    ''' <summary>
    ''' [F10]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Stays empty unless the Catch fills it. The Finally block shows a message only when it is
        ' non-empty, so there is one message box per key press at most.
        Dim strErrMsg As String = ""
        ' Declared outside the Try so the Finally block can still dispose the dialog on every exit
        ' path, including cancel and exceptions.
        Dim frm As FRM_D01_004 = Nothing

        Try

            '見積コピー設定変数の設定（編集対象見積）
            With g_CopySetting
                ' The Old_ side copies the quote currently held in m_MitOld as it is, without
                ' trimming.
                .Old_MDATA_NO = m_MitOld.MDATA_NO
                .Old_TOKSK_CD = m_MitOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_MitOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_MitOld.TOKSK_NM2
                .Old_TAX_PROC_FL = m_MitOld.TAX_PROC_FL
                .Old_DEN_YMD = m_MitOld.DEN_YMD
                .Old_TAN_CD = m_MitOld.TAN_CD
                .Old_TAN_RM = m_MitOld.TAN_RM
            End With

            '見積コピー設定変数の設定（新規作成見積）
            With g_CopySetting
                ' The new customer comes from m_Toksk with code and names trimmed. Date and staff
                ' (DEN_YMD, TAN_CD, TAN_RM) are carried over from m_MitOld, so Old_ and New_ start
                ' out equal for those three.
                .New_TOKSK_CD = m_Toksk.CD.Trim
                .New_TOKSK_NM1 = m_Toksk.NM1.Trim
                .New_TOKSK_NM2 = m_Toksk.NM2.Trim
                .New_TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                .New_DEN_YMD = m_MitOld.DEN_YMD
                .New_TAN_CD = m_MitOld.TAN_CD
                .New_TAN_RM = m_MitOld.TAN_RM
            End With

            'FRM_D01_004を表示する
            frm = New FRM_D01_004(m_clsToksk)
            ' g_CopySetting is filled completely before the dialog opens. The dialog is modal,
            ' owned by this form, and receives m_clsToksk through its constructor.
            frm.ShowDialog(Me)

            ' Only OK leads on to SubModeCopyAdd_2. The dialog is disposed and set to Nothing
            ' first, so the Finally block does not dispose it a second time.
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then

                frm.Dispose()
                frm = Nothing
                SubModeCopyAdd_2()

            Else

                ' On cancel the screen is left as it was. Exit Sub still passes through Finally,
                ' which disposes the dialog.
                Exit Sub
            End If

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method. The message therefore shows the
            ' exception text, then this form's type via ReflectedType and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod().Name

        Finally
            If frm IsNot Nothing Then
                ' A failure while disposing is caught and dropped here. Without this, it would
                ' escape before the error message below could be shown.
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception

                    '例外処理はシステムに任せる
                End Try
            End If

            ' The message box is shown only after cleanup, titled with C_GAMEN_NAME.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "[F11] 見積ヘッダー情報の開閉"
    ''' <summary>
    ''' [F11]押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Try
            '見積ヘッダー情報の開閉
            grpHd.Visible = Not grpHd.Visible

            ' Work continues only when the panel has just been opened; closing it needs nothing
            ' more. spd1_Enter is then called directly with Nothing for sender and event args, so
            ' that handler must not depend on either.
            If (grpHd.Visible = True) Then
                ' In the three second-stage modes the opened panel is passed to ShrinkHeaderPanel
                ' together with strErrMsg. In any other mode it is only toggled.
                If m_Mode = MyMode.Add_2 _
                        OrElse m_Mode = MyMode.Delete_2 _
                        OrElse m_Mode = MyMode.Edit_2 Then

                    'ヘッダーパネルを閉じる
                    ShrinkHeaderPanel(strErrMsg)
                End If
                'スプレッドシートにフォーカスを当てる
                spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


#End Region

#Region "ユーザー定義関数"

    '**********************************************************************
    '機能    ：各コントロールプロパティ設定
    '
    '引数    ：なし
    '
    '戻り値  ：なし
    '
    '機能説明：各コントロールの初期設定を行う
    '**********************************************************************
    Private Sub SetNrmCtlProperty()
        ' The date bounds are yyyy/MM/dd strings and are shared by txtDenYmd and txtEditorYmd.
        Const C_DEN_YMD_MIN_VALUE As String = "1901/01/01"
        Const C_DEN_YMD_MAX_VALUE As String = "2999/12/31"
        Const C_JYU_KAKUDO_NUM_MAX As Integer = 4

        Const C_RATE_NUM_MIN As Decimal = 0
        ' The bounds have four digits before and four after the point, the same counts passed to
        ' SetInputFields for txtRate below. Change the two together.
        Const C_RATE_NUM_MAX As Decimal = 9999.9999D

        ' Eleven nines either way. txtZeiSum uses the same limits as literals and the same
        ' SetInputFields(11, 0, ...) call, with 11 matching the digit count.
        Const C_NEBIKI_NUM_MIN As Decimal = -99999999999D
        Const C_NEBIKI_NUM_MAX As Decimal = 99999999999D

        ' Code fields take Format and ImeMode from shared character-set settings in FK01: one set
        ' for document numbers, one for master codes. Only the length is set here: 9 for the quote
        ' number and 14 for the customer and delivery codes.
        With Me.txtMitNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With Me.txtTokskCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        With Me.txtTokskNm1
            .MaxLength = 100

        End With
        With Me.txtTokskNm2
            .MaxLength = 100
        End With

        With Me.txtDenYmd
            .orgMinValue = C_DEN_YMD_MIN_VALUE
            .orgMaxValue = C_DEN_YMD_MAX_VALUE
        End With

        With Me.txtJyuKakudo
            .MaxLength = C_JYU_KAKUDO_NUM_MAX
        End With

        With Me.txtTanCd
            .MaxLength = 4
        End With

        ' The delivery code uses the same master-code character set and length as the customer
        ' code above.
        With Me.txtNounyuCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        With Me.txtNounyuNm1
            .MaxLength = 100
        End With
        With Me.txtNounyuNm2
            .MaxLength = 100
        End With


        With Me.txtPostNo
            'NOTE: 納入先郵便番号以降の設定
            .MaxLength = 8
        End With
        With Me.txtAdr1
            .MaxLength = 100
        End With
        With Me.txtAdr2
            .MaxLength = 100
        End With
        With Me.txtAdr3
            .MaxLength = 100
        End With
        With Me.txtAdr4
            .MaxLength = 100
        End With
        With Me.txtTelNo
            .MaxLength = 20
        End With
        With Me.txtFaxNo
            .MaxLength = 20
        End With
        With Me.txtNounyuGotantou
            .MaxLength = 100
        End With

        With Me.txtTikuCd
            .MaxLength = 4
        End With

        With Me.txtGotantou
            .MaxLength = 100
        End With

        With Me.txtKenmei
            .MaxLength = 40
        End With

        With Me.txtNounyuKigenCd
            .MaxLength = 3
        End With
        With Me.txtNounyuKigenNm
            .MaxLength = 32
        End With

        With Me.txtTorihikiCd
            .MaxLength = 3
        End With
        With Me.txtTorihikiNm
            .MaxLength = 32
        End With

        With Me.txtNounyuBasyoCd
            .MaxLength = 3
        End With
        With Me.txtNounyuBasyoNm
            .MaxLength = 32
        End With

        With Me.txtYukoKigenCd
            .MaxLength = 3
        End With
        With Me.txtYukoKigenNm
            .MaxLength = 32
        End With

        ' The rate runs from 0 to 9999.9999 and is shown with four decimals and a comma separator.
        With Me.txtRate
            .orgMinValue = C_RATE_NUM_MIN
            .orgMaxValue = C_RATE_NUM_MAX
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With

        With Me.txtTekiCd
            .MaxLength = 7
        End With
        With Me.txtTekiNm1
            .MaxLength = 20
        End With
        With Me.txtTekiNm2
            .MaxLength = 20
        End With

        With Me.txtZeiSum
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        ' ValueSign Both allows the discount to be entered as negative or positive, within plus or
        ' minus 99999999999.
        With Me.txtNebiki
            .orgMinValue = C_NEBIKI_NUM_MIN
            .orgMaxValue = C_NEBIKI_NUM_MAX
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
            .ValueSign = ValueSignControl.Both
        End With

        ' txtEditorYmd shares the slip date's range.
        With Me.txtEditorYmd
            .orgMinValue = C_DEN_YMD_MIN_VALUE
            .orgMaxValue = C_DEN_YMD_MAX_VALUE
        End With

        '------------------------------------------------------------------------------------------
        '「キー情報」にドラッグされた場合の情報表示
        InitChildCtrlAllowDrop(New Control() {Me.grpKey})
        ' The header group gets the same drop handling as the key group above; each is passed as a
        ' one-element array.
        InitChildCtrlAllowDrop(New Control() {Me.grpHd})

    End Sub


    ''' <summary>
    ''' Loads the fixed combo lists. Returns 0 on success, or -255 with PO_ErrMsg set to the
    ''' exception text, class and method.
    ''' </summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        Const C_RTN_NG As Integer = -255
        Const C_RTN_OK As Integer = 0

        ' Preset to failure, so an exception at any point before the last assignment returns -255.
        SetStaticCombo = C_RTN_NG

        Try
            PO_ErrMsg = ""

            '課税区分コンボボックス
            '↓↓↓2015/09/29 標準版修正 -------------------------------------------------------------
            With Me.cboTaxProcFl
                ' Cleared first so a repeated call does not duplicate entries. The add order fixes
                ' list positions 0 to 3, which SetSelectedIndex_CboTaxProcFl relies on, so
                ' reordering here means changing that method too.
                .Items.Clear()
                .AddList("請求時外税", genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", genmTaxProcFl.DenUti)
                .AddList("税計算なし", genmTaxProcFl.Nasi)
            End With
            '↑↑↑2015/09/29 -----------------------------------------------------------------------------------

            With Me.cboVesselNameTitle
                ' Two fixed titles, each tagged with its enmCboVesselNameTitleLstIdx value.
                .Items.Clear()
                .AddList("Vessel Name", enmCboVesselNameTitleLstIdx.VesselName)
                .AddList("Tracking Number", enmCboVesselNameTitleLstIdx.TrackingNumber)
            End With

            SetStaticCombo = C_RTN_OK

        Catch ex As Exception
            Dim clsStackTrace As New StackTrace()
            Dim sf As StackFrame = clsStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Selects by list position rather than by item value, mirroring the AddList order in
    ''' SetStaticCombo. Any value other than the first three, Nasi included, lands on index 3.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As genmTaxProcFl)
        Select Case PI_TaxProcFl
            Case genmTaxProcFl.SeiqSoto
                cboTaxProcFl.SelectedIndex = 0
            Case genmTaxProcFl.DenSoto
                cboTaxProcFl.SelectedIndex = 1
            Case genmTaxProcFl.DenUti
                cboTaxProcFl.SelectedIndex = 2
            Case Else
                cboTaxProcFl.SelectedIndex = 3
        End Select
    End Sub

    '**********************************************************************
    '機能    ：スプレッドの表示用スタイルを定義
    '
    '引数    ：PO_ErrMsg (OUT)エラーメッセージ
    '
    '戻り値  ：0=正常終了, -255=異常終了
    '
    '機能説明：
    '**********************************************************************
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Const C_RTN_NG As Integer = -255
        Const C_RTN_OK As Integer = 0

        ' Preset to failure, as in the other helpers.
        SpdMakeNamedStyle = C_RTN_NG

        Try
            PO_ErrMsg = ""

            ' Styles are registered one after another on spd1. The first helper that returns
            ' non-zero ends the function with -255 and the helper's own message in PO_ErrMsg, and
            ' the later styles are never created.
            If SpdComm.AddNamedStyle_CheckBox(Me.spd1, C_STYLENAME_CHK, PO_ErrMsg, False,
                                              CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> C_RTN_OK Then
                Exit Function
            End If

            ' The three text styles differ only in horizontal alignment (left, centre, right) and
            ' take the same 255 argument.
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
                                          CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                                          CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                                          CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_DateTime(Me.spd1, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True,
                                              CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> C_RTN_OK Then
                Exit Function
            End If

            ' Amount style: 0 decimals and plus or minus 99999999999, the same range as the
            ' discount and tax-sum boxes. GAI_KIN and GENKA below use identical settings.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            ' The integer style has a smaller range of plus or minus 999999999. It is the only
            ' currency style given False in the sixth argument, and the hidden code and flag
            ' fields use it.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999,
                                              False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            ' The quantity style here and the JUR style below take their decimal places from the
            ' global settings gKetaSUR_SYOSU_DISP and gKetaJUR_SYOSU_DISP, limited to plus or
            ' minus 9999999.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            ' The three unit-price styles (TANKA, GAI_TANKA, GEN_TANKA) all use
            ' gKetaTANKA_SYOSU_DISP decimals and plus or minus 999999999.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GENKA, 0, -99999999999.0, 99999999999.0,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GEN_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999,
                                              True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right,
                                              CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> C_RTN_OK Then
                Exit Function
            End If

            ' Reached only when every registration above returned 0.
            SpdMakeNamedStyle = C_RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Fills m_SpdInfo with the grid layout. It places 29 visible fields by hand, then packs 19
    ''' hidden fields two per column to the right of them.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Const C_RTN_NG As Integer = -255
        Const C_RTN_OK As Integer = 0
        SetSpdInfo = C_RTN_NG

        Try
            PO_ErrMsg = ""

            With m_SpdInfo

                ' Each record spans two grid rows (Dan 0 and 1). DelChk and LOSS_FL use RowSpan
                ' 2 to cover both rows.
                .DanSuu = 2
                ' Both column counts start at zero and are raised as the fields are placed.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = 29
                .FldCnt_All = 48

                ' Fld gets FldCnt_All = 48 slots, indexes 0 to 47. The loops below hard-code 28
                ' and 47, so they must follow FldCnt_Dsp and FldCnt_All if either changes.
                ReDim .Fld(.FldCnt_All - 1)

                '列ヘッダー・行ヘッダーの初期化
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                'フィールド情報
                For i As Integer = 0 To 28

                    'フィールド情報の初期化
                    With .Fld(i)

                        ' Each field is reset first and then given its name and the visible
                        ' defaults; the Select overrides only what differs.
                        .Initialize()

                        ' Nm comes from casting the index to fldId, so each slot must hold the
                        ' field whose enum value equals its index.
                        .Nm = CType(i, fldId).ToString
                        .IsDisp = True
                        .IsSkip = False
                        ' Reset here, so among visible fields only the seven cases that set it
                        ' True carry it: LOSS_FL, DENKU_RM, JYU_SUMI_FL, HIN_CD, BIKOU, BIKOU2 and
                        ' CHECK_MK.
                        .CanEditAsNewRow = False

                        ' Retu is the column and Dan the row within the record's two-row band.
                        ' Most columns stack a Dan 0 field over a Dan 1 field, e.g. JUR over SUR
                        ' in column 7. The cases are not in column order: GENTANKA and GEN_ZEIOFF
                        ' take Dan 0 of columns 10 and 11, and TANKA and KIN take Dan 1.
                        Select Case i
                            Case fldId.DelChk
                                .Retu = 0 : .Dan = 0 : .RowSpan = 2 : .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False

                            ' Like DelChk, this column is skipped, but unlike DelChk it stays
                            ' editable on a new row.
                            Case fldId.LOSS_FL
                                .Retu = 1 : .Dan = 0 : .RowSpan = 2 : .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False
                                .CanEditAsNewRow = True

                            Case fldId.DENKU_RM
                                .Retu = 2 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True

                            Case fldId.JYU_SUMI_FL
                                .Retu = 2 : .Dan = 1 : .IsSkip = True 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False : .CanEditAsNewRow = True

                            Case fldId.HIN_CD
                                .Retu = 3 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True

                            Case fldId.HIN_NM1
                                .Retu = 3 : .Dan = 1 : .ColSpan = 2 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            ' Column 4 has a field only in Dan 0, because HIN_NM1 in Dan 1 of
                            ' column 3 spans into it.
                            Case fldId.KIKAKU
                                .Retu = 4 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.G_TANKA_FL
                                .Retu = 5 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""

                            Case fldId.TANKA_FL
                                .Retu = 5 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""

                            Case fldId.IRI_SUR
                                .Retu = 6 : .Dan = 0 'NOTE:納品,見積共通
                                ' ValueAsNewRow follows the cell style: False for check cells, an
                                ' empty string for text and 0D for numeric cells.
                                .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                            Case fldId.CASE_SUR
                                .Retu = 6 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                            Case fldId.JUR
                                .Retu = 7 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D

                            Case fldId.JUR_TANI_NM
                                .Retu = 8 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.SUR
                                .Retu = 7 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D

                            Case fldId.TANI_NM
                                .Retu = 8 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.GAI_TANKA
                                .Retu = 9 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_GAI_TANKA : .ValueAsNewRow = 0D

                            Case fldId.GAI_KIN
                                .Retu = 9 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_GAI_KIN : .ValueAsNewRow = 0D

                            Case fldId.GENTANKA
                                .Retu = 10 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_GEN_TANKA : .ValueAsNewRow = 0D

                            Case fldId.GEN_ZEIOFF
                                .Retu = 11 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_GENKA : .ValueAsNewRow = 0D

                            Case fldId.TANKA
                                .Retu = 10 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D

                            Case fldId.KIN
                                .Retu = 11 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                            Case fldId.BIKOU
                                .Retu = 12 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True

                            Case fldId.BIKOU2
                                .Retu = 12 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = "" : .CanEditAsNewRow = True

                            Case fldId.CHECK_MK
                                .Retu = 13 : .Dan = 0  'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False : .CanEditAsNewRow = True

                            Case fldId.KAZEI_RM
                                .Retu = 13 : .Dan = 1  'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.SIRSK_CD
                                .Retu = 14 : .Dan = 0  'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.SIRSK_RM
                                .Retu = 14 : .Dan = 1  'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.SOUKO_CD
                                .Retu = 15 : .Dan = 0 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.SOUKO_RM
                                .Retu = 15 : .Dan = 1 'NOTE:納品,見積共通
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case Else
                                ' Reached when an index from 0 to 28 matches no case, meaning
                                ' fldId and this table disagree. The function then leaves with
                                ' -255 and this message.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                          & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select

                        ' The displayed column count is the widest right edge seen so far; for
                        ' HIN_NM1, Retu 3 plus ColSpan 2 gives 5. ColCnt_All is raised along with
                        ' it here and is extended later by the hidden columns.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With

                Next

                '非表示項目
                Dim retuNo_Tmp As Integer = m_SpdInfo.ColCnt_Dsp
                ' Starting at -1 puts the first hidden field in Dan 0. The counter then alternates
                ' 0 and 1 and moves one column right on each wrap. With D visible columns, index
                ' 29 goes to (D,0), 30 to (D,1), 31 to (D+1,0) and 47 to (D+9,0), so the 19 hidden
                ' fields take 10 columns.
                Dim danNo_Tmp As Integer = -1

                For i As Integer = 29 To 47

                    danNo_Tmp += 1
                    If danNo_Tmp > 1 Then
                        danNo_Tmp = 0 : retuNo_Tmp += 1
                    End If

                    'フィールド情報の初期化
                    With .Fld(i)

                        ' Position and the hidden defaults are set before the Select, so the cases
                        ' below only pick a style and a new-row value.
                        .Initialize()

                        .Nm = CType(i, fldId).ToString
                        .Retu = retuNo_Tmp
                        .Dan = danNo_Tmp
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case i

                            Case fldId.HIN_SYU_CD
                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0

                            Case fldId.HIN_SYU_BNR
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.MMEI_SEQ
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.DENKU_CD
                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.Sou_JIGYOU_CD
                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0

                            Case fldId.KAZEI_CD
                                ' KAZEI_CD, Hin_LOT_FL, Hin_ZAIKO_YOUHI and Hin_GENKA_HOU default
                                ' to enum members rather than a plain 0.
                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmZeiRitKbn.Common

                            Case fldId.ZEIRIT
                                .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                            Case fldId.ZEIRIT_KBN
                                .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D

                            Case fldId.ZEIOFF

                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.ZEI

                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.Hin_JIGYOU_CD

                                .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""

                            Case fldId.Hin_LOT_FL

                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmLotFl.Normal

                            Case fldId.Hin_TANI_JUR

                                .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D

                            Case fldId.Hin_HIRI_SUR

                                .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D

                            Case fldId.Hin_ZAIKO_YOUHI

                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmZaikoYouhi.NotNeed

                            Case fldId.Hin_GENKA_HOU

                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = genmGenkaHou.StandardCost

                            Case fldId.Hin_HGEN_TNK_NUKI
                                .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D

                            Case fldId.GenTnk_Standard
                                .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D

                            Case fldId.GenTnk_ZaikoTnk
                                .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D

                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                          & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select

                        ' Uses Retu + 1 because hidden fields are given no ColSpan. After index
                        ' 47, ColCnt_All equals D + 10 in the example above.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With

                Next

            End With

            ' Success is returned only here. The Exit Function paths return the preset -255.
            Return C_RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod().Name
        End Try
    End Function

    '**********************************************************************
    '機能    ：見積入力画面で使用するショートカットをセットする
    '
    '引数    ：PO_ErrMsg (OUT)エラーメッセージ
    '
    '戻り値  ：0=正常終了, -255=異常終了
    '
    '機能説明：
    '**********************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Const C_RTN_NG As Integer = -255
        Const C_RTN_OK As Integer = 0

        ' Control names listed here are passed to SetShortcuts as strings.
        Dim ctlList_ExcludeCurrentPosOnEnter As New List(Of String)
        SetShortcutsAll = C_RTN_NG

        Try
            PO_ErrMsg = ""

            'Enterキー押下時の行タブで、「移動」しないコントロールのリスト
            ctlList_ExcludeCurrentPosOnEnter.Clear()
            ' Matched as text, so renaming cboEditor_Bikou breaks the match without any compile
            ' error.
            ctlList_ExcludeCurrentPosOnEnter.Add("cboEditor_Bikou")

            'ショートカット設定
            SetShortcuts(Me, GcShortcut1, ctlList_ExcludeCurrentPosOnEnter.ToArray, False)

            ' SetShortcuts gives no status, so success means only that it returned without
            ' throwing.
            Return C_RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
                            & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                            & sf.GetMethod().Name
        End Try
    End Function

#End Region

End Class
