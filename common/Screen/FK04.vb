' Fills GrapeCity combo boxes from master-table queries, selects a combo item by value or text,
' and lists installed printers. Each FK04_SetCombo_* function builds a SELECT that returns NM and
' CD columns and hands it to SetCombo. SetCombo adds the company parameter, runs the query through
' FK01.gcnnMain and rebuilds every combo passed in with AddItem, storing CD in each item's Tag.
' FK04_GetComboSelectIndex later reads those Tags to select an item by value. SetCombo catches
' exceptions and reports them as -255 with the text in PO_ErrMsg.
Option Strict On

' FK04 の SQL は値をパラメータ（SqlParameter）で渡す：Com01.ExecuteAdapter(sql, ds, tableName, ParamArray prms() As SqlParameter) が要る。

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

''' <summary>
''' コンボボックス共通処理：マスタからコンボの一覧を作る（表示名と値（ListItem.Tag））、
''' 値で行を選ぶ、プリンタの一覧。
''' FK04_SetCombo_* の第１引数 True は先頭に空の行（値 ""）を入れる。戻り値 0 = 正常、-255 = 異常（PO_ErrMsg）。
''' </summary>
Public Module FK04

    ''' <summary>
    ''' This name is appended to exception messages from SetCombo.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK04"

    ''' <summary>事業所（M20_JIGYOUSYO：略称／事業所コード）</summary>
    Public Function FK04_SetCombo_Jigyou(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        ' Every query names its columns NM and CD because SetCombo reads exactly those.
        Return SetCombo("SELECT JIGYOU_RM AS NM, JIGYOU_CD AS CD FROM M20_JIGYOUSYO WHERE KAISYA_CD = @KAISYA_CD ORDER BY JIGYOU_CD",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "事業所")
    End Function

    ''' <summary>入金グループ（得意先マスタに使われている入金グループ区分）</summary>
    Public Function FK04_SetCombo_NyukinGrp(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        ' DISTINCT over the customer master gives one entry per group code, with the code as both
        ' text and value. Null and empty codes are excluded, so an empty item appears only through
        ' PI_AddBlank.
        Return SetCombo("SELECT DISTINCT NYUKIN_GRP_KBN AS NM, NYUKIN_GRP_KBN AS CD FROM M32_TOKSK " &
                        "WHERE KAISYA_CD = @KAISYA_CD AND NYUKIN_GRP_KBN IS NOT NULL AND NYUKIN_GRP_KBN <> '' ORDER BY NYUKIN_GRP_KBN",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "入金グループ")
    End Function

    ''' <summary>敬称（M22_KEISYO：敬称／敬称コード）</summary>
    Public Function FK04_SetCombo_Keisyo(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        Return SetCombo("SELECT KEISYO_NM AS NM, KEISYO_CD AS CD FROM M22_KEISYO WHERE KAISYA_CD = @KAISYA_CD ORDER BY KEISYO_CD",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "敬称")
    End Function

    ''' <summary>単位（M21_TANI：単位名／単位コード）</summary>
    Public Function FK04_SetCombo_Tani(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        Return SetCombo("SELECT TANI_NM AS NM, TANI_CD AS CD FROM M21_TANI WHERE KAISYA_CD = @KAISYA_CD ORDER BY TANI_CD",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "単位")
    End Function

    ''' <summary>銀行口座（M24_KOZA：口座名／口座コード、使用中のもの）</summary>
    Public Function FK04_SetCombo_Koza(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        Return SetCombo("SELECT KOZA_NM AS NM, KOZA_CD AS CD FROM M24_KOZA WHERE KAISYA_CD = @KAISYA_CD AND SIYO_KBN = 1 ORDER BY KOZA_CD",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "銀行口座")
    End Function

    ''' <summary>仕入の課税区分（M01_KAZEI_HD：略称／課税区分、仕入で使うもの）</summary>
    Public Function FK04_SetCombo_KazeiSir(ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        ' This query has no company filter; SetCombo still supplies @KAISYA_CD, which the
        ' statement does not reference.
        Return SetCombo("SELECT KAZEI_RM AS NM, KAZEI AS CD FROM M01_KAZEI_HD WHERE SIKBN = 1 ORDER BY KAZEI",
                        PI_AddBlank, PO_ErrMsg, PI_Cbo, "課税区分")
    End Function

    ''' <summary>品種（M62_HIN_SYU：略称／品種コード）。PI_Bnr = 品種分類（"A" = すべて）</summary>
    Public Function FK04_SetCombo_HinSyu(ByVal PI_AddBlank As Boolean, ByVal PI_Bnr As String, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        Dim sql As String = "SELECT HIN_SYU_RM AS NM, HIN_SYU_CD AS CD FROM M62_HIN_SYU WHERE KAISYA_CD = @KAISYA_CD"
        Dim prm As New List(Of SqlParameter)
        ' Any value other than "A" filters by category through a parameter. Nothing is not equal
        ' to "A" in VB string comparison, so it filters on the empty string supplied by If.
        If PI_Bnr <> "A" Then
            sql &= " AND HIN_SYU_BNR = @BNR"
            prm.Add(New SqlParameter("@BNR", If(PI_Bnr, "")))
        End If
        Return SetCombo(sql & " ORDER BY HIN_SYU_CD", PI_AddBlank, PO_ErrMsg, PI_Cbo, "品種", prm.ToArray)
    End Function

    ''' <summary>
    ''' 伝区（C06_DENKU：略称／伝区コード）。PI_DenBnrCd = 伝票分類（"A" = すべて）、PI_SiyoOnly = "ON" なら使用中のものだけ
    ''' </summary>
    Public Function FK04_SetCombo_Denku_2(ByVal PI_AddBlank As Boolean, ByVal PI_DenBnrCd As String, ByVal PI_SiyoOnly As String,
                                          ByRef PO_ErrMsg As String, ByVal ParamArray PI_Cbo() As Object) As Integer
        Dim sql As String = "SELECT DENKU_RM AS NM, DENKU_CD AS CD FROM C06_DENKU WHERE KAISYA_CD = @KAISYA_CD"
        Dim prm As New List(Of SqlParameter)
        If PI_DenBnrCd <> "A" Then
            sql &= " AND DEN_BNR_CD = @DEN_BNR_CD"
            prm.Add(New SqlParameter("@DEN_BNR_CD", If(PI_DenBnrCd, "")))
        End If
        ' This condition is written into the SQL directly because it carries no caller value.
        If PI_SiyoOnly = "ON" Then sql &= " AND SIYO_KBN = 1"
        Return SetCombo(sql & " ORDER BY DENKU_CD", PI_AddBlank, PO_ErrMsg, PI_Cbo, "伝区", prm.ToArray)
    End Function

    ''' <summary>
    ''' コンボの中で値が PI_Value の行を選ぶ。無ければ PI_NotFoundIdx の行（-1 = 選ばない）。
    ''' </summary>
    ''' <param name="PI_Cbo">コンボ</param>
    ''' <param name="PI_Value">探す値</param>
    ''' <param name="PI_Trim">前後の空白を除いて比べる</param>
    ''' <param name="PI_NotFoundIdx">無いときに選ぶ行</param>
    ''' <param name="PI_Col">比べるもの：0 = 値（Tag）、1 = 表示名</param>
    Public Sub FK04_GetComboSelectIndex(ByVal PI_Cbo As Object, ByVal PI_Value As Object,
                                        Optional ByVal PI_Trim As Boolean = True,
                                        Optional ByVal PI_NotFoundIdx As Integer = -1,
                                        Optional ByVal PI_Col As Integer = 0)
        ' Anything other than a GcComboBox is ignored.
        Dim cbo As GcComboBox = TryCast(PI_Cbo, GcComboBox)
        If cbo Is Nothing Then Exit Sub
        ' Enum values compare by their number. For example, a member whose value is 3 matches an
        ' item whose Tag is "3", not the member name. Nothing compares as an empty string.
        Dim key As String = If(PI_Value Is Nothing, "", If(TypeOf PI_Value Is [Enum], Convert.ToInt64(PI_Value).ToString, PI_Value.ToString))   '列挙値はその数値で比べる
        If PI_Trim Then key = key.Trim
        For i As Integer = 0 To cbo.Items.Count - 1
            Dim item As ListItem = cbo.Items(i)
            Dim v As String
            If PI_Col = 0 Then
                ' A missing Tag compares as an empty string, so it matches an empty key.
                v = If(item.Tag Is Nothing, "", item.Tag.ToString)
            Else
                v = If(item.Text, "")
            End If
            If PI_Trim Then v = v.Trim
            ' The first matching item wins, so with duplicate values later items are never
            ' selected by this method.
            If v = key Then
                cbo.SelectedIndex = i
                Exit Sub
            End If
        Next
        ' PI_NotFoundIdx is applied only when it is below the item count. -1 clears the selection,
        ' and a value at or past the count leaves the current selection unchanged.
        If PI_NotFoundIdx < cbo.Items.Count Then cbo.SelectedIndex = PI_NotFoundIdx
    End Sub

    ''' <summary>この端末のプリンタの一覧（PO_DefPrinter に通常使うプリンタ）</summary>
    Public Function FK04_GetPrinter(ByRef PO_DefPrinter As String) As String()
        Dim lst As New List(Of String)
        ' The default printer name is cleared before the lookup, so it stays empty if anything
        ' below fails.
        PO_DefPrinter = ""
        Try
            ' An exception discards nothing already gathered; the printers listed so far are still
            ' returned.
            For Each p As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                lst.Add(p)
            Next
            Dim ps As New Drawing.Printing.PrinterSettings
            ' A new PrinterSettings starts on the default printer, so its name is reported when
            ' the settings are valid.
            If ps.IsValid Then PO_DefPrinter = ps.PrinterName
        Catch ex As Exception
        End Try
        Return lst.ToArray
    End Function

    ''' <summary>SQL（列 NM = 表示名、CD = 値）の結果でコンボを作り直す</summary>
    Private Function SetCombo(ByVal PI_Sql As String, ByVal PI_AddBlank As Boolean, ByRef PO_ErrMsg As String,
                              ByVal PI_Cbo() As Object, ByVal PI_MstNm As String, ByVal ParamArray PI_Prm() As SqlParameter) As Integer
        ' The DataSet is released in Finally on every path, including the early error return.
        Dim ds As New DataSet
        Try
            PO_ErrMsg = ""
            Dim prm As New List(Of SqlParameter)
            ' The company code is always supplied first; caller parameters are appended after it.
            prm.Add(New SqlParameter("@KAISYA_CD", FK01.gstrKaiCd))
            If PI_Prm IsNot Nothing Then prm.AddRange(PI_Prm)
            Dim rtn As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "LIST", prm.ToArray)
            ' Inv is accepted along with Ok, so that result does not count as a failure and the
            ' combos are still rebuilt.
            If rtn <> Com01Def.Com01Err.Ok AndAlso rtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = PI_MstNm & "の読み込みに失敗しました。" & vbCrLf & FK01.gcnnMain.ErrorMessage
                Return -255
            End If
            ' Every combo passed in gets the same list. Arguments that are not GcComboBox are
            ' skipped.
            For Each o As Object In PI_Cbo
                Dim cbo As GcComboBox = TryCast(o, GcComboBox)
                If cbo Is Nothing Then Continue For
                ' Items are cleared before the optional blank row, so repeated calls replace the
                ' list instead of appending to it.
                cbo.Items.Clear()
                If PI_AddBlank Then AddItem(cbo, "", "")
                ' If no LIST table was produced, the combo ends up with only the optional blank
                ' row.
                If ds.Tables.Contains("LIST") Then
                    For Each r As DataRow In ds.Tables("LIST").Rows
                        ' Null text or value becomes an empty string, and both are trimmed so
                        ' FK04_GetComboSelectIndex can compare them directly.
                        AddItem(cbo, If(IsDBNull(r("NM")), "", r("NM").ToString.Trim), If(IsDBNull(r("CD")), "", r("CD").ToString.Trim))
                    Next
                End If
                ' The first item is selected, which is the blank row when PI_AddBlank is True; an
                ' empty combo keeps no selection.
                If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
            Next
            Return 0
        Catch ex As Exception
            ' The message ends with the module name and master name so the failing list can be
            ' identified.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & C_MODULE_NAME & "(" & PI_MstNm & ")"
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Sub AddItem(ByVal cbo As GcComboBox, ByVal text As String, ByVal tag As String)
        ' The item holds its text in a single SubItem; the value goes in Tag, where
        ' FK04_GetComboSelectIndex looks for it.
        Dim item As New ListItem(New SubItem(text, "", ContentAlignment.MiddleLeft, False, True))
        item.Tag = tag
        cbo.Items.Add(item)
    End Sub

End Module

