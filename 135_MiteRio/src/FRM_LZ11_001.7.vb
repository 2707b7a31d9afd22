' Holds one part of the product stock list form: its per-row total accumulator, column and mode
' enumerations, and persistence of the report options in an INI section named after the form.
' ReadIni fills m_Joken from that section, using a default for any key that is missing. WriteIni
' stores the options back under the same key names. Two of its values come straight from controls
' (cboTyohyo.SelectedIndex and chkLotFl_Fukumu), and the rest come from m_Joken as it stands at
' call time. The combo handler shows or hides the lot and sell-by date controls, which decides
' what the LotFl_Fukumu checkbox holds when it is saved.
Partial Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

#Region "作成日 : 2024/10/29 商品在庫一覧表　ロット起動　編集"

    ''' <summary>
    ''' Decimal accumulator with a _Sur/_Jur pair for each of Kuri, Sir, Uri, Oth and Zan, plus a
    ''' single Zan_Kin.
    ''' </summary>
    Structure typTotal
        Dim Kuri_Sur As Decimal
        Dim Kuri_Jur As Decimal
        Dim Sir_Sur As Decimal
        Dim Sir_Jur As Decimal
        Dim Uri_Sur As Decimal
        Dim Uri_Jur As Decimal
        Dim Oth_Sur As Decimal
        Dim Oth_Jur As Decimal
        Dim Zan_Sur As Decimal
        Dim Zan_Jur As Decimal
        Dim Zan_Kin As Decimal

        ''' <summary>
        ''' A new instance already holds zeros, so this reset matters only when an existing instance
        ''' is reused for another set of sums.
        ''' </summary>
        Public Sub Initialize()
            Me.Kuri_Sur = 0
            Me.Kuri_Jur = 0
            Me.Sir_Sur = 0
            Me.Sir_Jur = 0
            Me.Uri_Sur = 0
            Me.Uri_Jur = 0
            Me.Oth_Sur = 0
            Me.Oth_Jur = 0
            Me.Zan_Sur = 0
            Me.Zan_Jur = 0
            Me.Zan_Kin = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Zero-based positions from HinCd = 0 to ZanKin = 20, so ListEnd equals 21, the number of
    ''' columns before it. Inserting a member shifts every later value.
    ''' </summary>
    Private Enum enmCol As Integer
        HinCd
        HinNm
        HinBnrNm
        LotNo
        LotRenban
        LotInYmd
        SellByYmd
        TanaHou
        ZaiTankaFl
        Tanka
        KuriSur
        KuriJur
        SirSur
        SirJur
        UriSur
        UriJur
        OthSur
        OthJur
        ZanSur
        ZanJur
        ZanKin
        ListEnd
    End Enum


    ''' <summary>
    ''' Implicit values are InitErr = 0, Init = 1 and Hyoji = 2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Init
        Hyoji
    End Enum

#Region "イニシャル処理(LZ11・商品在庫一覧表を初期値状態に戻す"

#Region "FRM_LZ11_Load時にIniから読込"
    Private Function ReadIni() As Integer
        Dim Msg As String = ""
        Dim Buf As String = ""
        ' Starts as -255 so that any exit through Catch returns -255. The result becomes 0 only
        ' after every key below has been handled.
        ReadIni = -255

        Try
            ' A return of 0 is taken as a successful read into Buf, and anything else falls back
            ' to the default. If Buf is not numeric, CInt throws and the keys after this one keep
            ' their previous values.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Tyohyo", Buf) = 0) Then
                m_Joken.Tyohyo = CInt(Buf)

            Else
                m_Joken.Tyohyo = TyohyoSyu.Hin
            End If
            '「ロット分を含む」
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "LotFl_Fukumu", Buf) = 0) Then
                ' Only the exact value 1 turns the option on. For example, "2" or "0" gives False.
                If (CInt(Buf) = 1) Then
                    m_Joken.LotFlFukumu = True
                Else
                    m_Joken.LotFlFukumu = False
                End If

            Else
                m_Joken.LotFlFukumu = False
            End If
            '「在庫0を除外」
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_ZanZero", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.Jogai_ZanZero = True
                Else
                    m_Joken.Jogai_ZanZero = False
                End If

            Else
                m_Joken.Jogai_ZanZero = False
            End If
            ' Normalised to 0 or 1, the same values WriteIni writes for this key.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Souko", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.KaiPage_Souko = 1
                Else
                    m_Joken.KaiPage_Souko = 0
                End If

            Else
                m_Joken.KaiPage_Souko = 0
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", Buf) = 0) Then
                ' Values 1 through 6 are kept and anything else becomes 0. For example, 7 or -1
                ' gives 0, matching the Case Else branch in WriteIni.
                Select Case CInt(Buf)
                    Case 1
                        m_Joken.KaiPage_Hinbnr = 1
                    Case 2
                        m_Joken.KaiPage_Hinbnr = 2
                    Case 3
                        m_Joken.KaiPage_Hinbnr = 3
                    Case 4
                        m_Joken.KaiPage_Hinbnr = 4
                    Case 5
                        m_Joken.KaiPage_Hinbnr = 5
                    Case 6
                        m_Joken.KaiPage_Hinbnr = 6
                    Case Else
                        m_Joken.KaiPage_Hinbnr = 0
                End Select

            Else
                m_Joken.KaiPage_Hinbnr = 0
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "TargetHinBnr", Buf) = 0) Then
                ' Taken without any range check. Its default is 1, whereas the other numeric
                ' options default to 0.
                m_Joken.TargetHinBnr = CInt(Buf)
            Else
                m_Joken.TargetHinBnr = 1
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Kuri", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.Hyoji_Kuri = True
                Else
                    m_Joken.Hyoji_Kuri = False
                End If

            Else
                m_Joken.Hyoji_Kuri = False
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Sir", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.Hyoji_Sir = True
                Else
                    m_Joken.Hyoji_Sir = False
                End If

            Else
                m_Joken.Hyoji_Sir = False
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Uri", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.Hyoji_Uri = True
                Else
                    m_Joken.Hyoji_Uri = False
                End If

            Else
                m_Joken.Hyoji_Uri = False
            End If
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Oth", Buf) = 0) Then
                If (CInt(Buf) = 1) Then
                    m_Joken.Hyoji_Oth = True
                Else
                    m_Joken.Hyoji_Oth = False
                End If

            Else
                m_Joken.Hyoji_Oth = False
            End If

            ReadIni = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace built here is the current method, so the message names
            ' ReadIni and its class, not the frame that threw.
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
                    & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                    & stkFrame.GetMethod.Name

        Finally
            '異常終了時共通メッセージ表示
            If Msg <> "" Then
                ' Msg is set only in Catch, so this dialog appears only when an exception
                ' occurred.
                MessageBox.Show(Msg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function
#End Region

#End Region


#Region "イニシャル処理(マスタメンテ　FRM_LZ11_001を初期値状態に戻す"

    ''' <summary>
    ''' Writes the same keys that ReadIni reads. IniSet results are not checked, so this returns 0
    ''' whenever no exception is thrown.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim Msg As String = ""
        WriteIni = -255

        Try
            ' Saves the combo index, which ReadIni loads back into m_Joken.Tyohyo with CInt. The
            ' round trip only holds while the combo order matches the TyohyoSyu numbering.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Tyohyo", cboTyohyo.SelectedIndex)

            ' Read from the checkbox rather than m_Joken. After a switch to "ロット別" the box has
            ' been cleared, so "0" is saved.
            If (Me.chkLotFl_Fukumu.Checked = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "LotFl_Fukumu", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "LotFl_Fukumu", "0")
            End If
            If (m_Joken.Jogai_ZanZero = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_ZanZero", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_ZanZero", "0")
            End If
            ' Any value other than 1 is written as "0", keeping the file within what ReadIni
            ' accepts.
            Select Case m_Joken.KaiPage_Souko
                Case 1
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Souko", "1")
                Case Else
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Souko", "0")
            End Select
            ' Applies the same 1–6 rule as ReadIni, so an out-of-range value is saved as "0" and
            ' reloads as 0.
            Select Case m_Joken.KaiPage_Hinbnr
                Case 1
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "1")
                Case 2
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "2")
                Case 3
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "3")
                Case 4
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "4")
                Case 5
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "5")
                Case 6
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "6")
                Case Else
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage_Hinbnr", "0")
            End Select
            ' Written unchecked, just as ReadIni reads it.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "TargetHinBnr", m_Joken.TargetHinBnr)

            If (m_Joken.Hyoji_Kuri = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Kuri", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Kuri", "0")
            End If
            If (m_Joken.Hyoji_Sir = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Sir", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Sir", "0")
            End If
            If (m_Joken.Hyoji_Uri = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Uri", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Uri", "0")
            End If
            If (m_Joken.Hyoji_Oth = True) Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Oth", "1")

            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Oth", "0")
            End If

            WriteIni = 0

        Catch ex As Exception

            ' As in ReadIni, frame 0 names WriteIni itself.
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
                    & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                    & stkFrame.GetMethod.Name

        Finally
            '異常終了時共通メッセージ表示
            If Msg <> "" Then
                MessageBox.Show(Msg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region


    ''' <summary>
    ''' Branches on the displayed text, so renaming an item breaks this match. Any other text leaves
    ''' the controls as they are.
    ''' </summary>
    Private Sub cboTyohyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyo.SelectedIndexChanged
        Select Case cboTyohyo.Text
            Case "商品別"
                Me.lblTitleLotFl.Visible = True
                Me.chkLotFl_Fukumu.Visible = True
                Me.txtSellByYmd_Fr.Visible = False
                Me.txtSellByYmd_To.Visible = False
                Me.lblSellByYmdTitle.Visible = False
                Me.lblSellByYmdKugiri.Visible = False
                ' Clears the sell-by range so a lot-only filter does not stay hidden but filled
                ' while "商品別" is selected.
                Me.txtSellByYmd_Fr.Text = ""
                Me.txtSellByYmd_To.Text = ""
            Case "ロット別"
                Me.lblTitleLotFl.Visible = False
                ' Unchecked before being hidden, so a hidden box cannot carry True into the
                ' LotFl_Fukumu value that WriteIni saves.
                Me.chkLotFl_Fukumu.Checked = False
                Me.chkLotFl_Fukumu.Visible = False
                Me.txtSellByYmd_Fr.Visible = True
                Me.txtSellByYmd_To.Visible = True
                Me.lblSellByYmdTitle.Visible = True
                Me.lblSellByYmdKugiri.Visible = True

        End Select
    End Sub
#End Region

End Class
