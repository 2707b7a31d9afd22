' Creates a new company from the entry form in one database transaction: the company master row,
' ten consecutive fiscal-period rows, default masters, and optionally masters copied from an
' existing company. SetKaisyaData drives the run. It reads the decimal-place radio buttons through
' SetNew_UnyoSetting and builds each period row with MakeHanbData. It copies the masters whose
' check boxes are ticked, using the typeCopyMst values that SetCopyMst stored in their Tag
' properties. A progress form shown during the run is polled for cancellation between stages, and
' any failure, cancellation or exception rolls the transaction back. The two validation handlers
' pad the company code and default the short name.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class CompanyAddForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer components are released only on an explicit dispose; the base call runs in
        ' both cases so the form's own resources are freed too.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。

    ''' <summary>
    ''' 会社データを新規作成します。（担当者マスタは含まない）
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetKaisyaData(ByRef PO_ErrMsg As String) As Integer

        ' True only while a transaction begun here is open. The Finally block uses it to decide on
        ' rollback, and it is cleared right after Commit so a committed transaction is never
        ' rolled back.
        Dim bTran As Boolean
        Dim sErrMsg As String = ""
        Dim iRet As Integer

        Dim typKaisya As CompanyRepository.CompanyRecord = Nothing

        Dim sYear As String
        Dim lstHanb As New List(Of CLS_C02_HanbNdo.gtypHanbNdo)
        Dim hanb As CLS_C02_HanbNdo.gtypHanbNdo
        Dim sCopyKaisya99 As String
        ' Result code. It stays -255 for every failure, cancellation or exception and becomes 0
        ' only after Commit; the rollback test in Finally relies on that.
        Dim iAllCount As Integer = -255
        ' Stage index passed to the progress form and the master routines: 0 for the company and
        ' periods, 1 for default masters, 2 for the master copy.
        Dim iCount As Integer = 0

        Try
            ' The form is disabled because Application.DoEvents is called between stages, and that
            ' would otherwise let the form take input while the transaction is open.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A negative check result aborts before anything is written. No progress form or
            ' transaction exists yet, so Finally only restores the form.
            iRet = FncErrCheck()
            If iRet < 0 Then
                Return iAllCount
            End If

            ' マスタコピーで選択・生成されたものを入れておく
            m_ListCopyMst = New List(Of typeCopyMst)

            ' 処理中画面を開始
            If cboCopyKaisya.Text = "" Then
                ' The progress form gets one label per stage. The third, master-copy label is
                ' added only when a source company is chosen, matching the optional copy stage
                ' below.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"会社データ登録中", "規定値のマスタを登録中"})
            Else
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"会社データ登録中", "規定値のマスタを登録中", "マスタ複写中"})
            End If

            ' 自社コードを保持しておく
            m_NewKaisyaCd = txtCd.Text.Trim()

            ' 決算月を保持しておく
            Dim sMD As String = txtKessanMd.Text.Trim()
            ' Removing the 月 and 日 suffixes leaves only the digits, which are then used as the
            ' MMdd part for the comparison and the period dates.
            sMD = sMD.Replace("月", "")
            sMD = sMD.Replace("日", "")

            ' 決算月の99形式を保持しておく
            m_NewKessanMd99 = Com06.Com06_DDto99(Now.ToString("yyyy") & sMD).Substring(4, 4)

            ' 運用設定を取得（チェックボックスの状態によって色々）
            Call SetNew_UnyoSetting()

            ' 会社マスタ入力
            typKaisya.Initialize()
            typKaisya.KousinSiji = MstDef.defKousin.Add
            typKaisya.Code = m_NewKaisyaCd
            typKaisya.Name = Trim(txtNm.Text)
            typKaisya.ShortName = Trim(txtRm.Text)
            typKaisya.Kana = Trim(KanaNameBox.Text)
            typKaisya.POST_NO = Trim(txtPostNo.Text)
            typKaisya.ADR1 = Trim(txtAdr1.Text)
            typKaisya.ADR2 = Trim(txtAdr2.Text)
            typKaisya.TELNO = Trim(txtTelno.Text)
            typKaisya.FAXNO = Trim(FaxNumberBox.Text)
            typKaisya.MAIL = Trim(txtMail.Text)
            typKaisya.URL = Trim(txtUrl.Text)
            ' CNTER starts at 0 for the new row, and INPMAN is taken from FK01.gstrInpMan.
            typKaisya.INPMAN = FK01.gstrInpMan : typKaisya.CNTER = 0

            ' 決算月がシステム日付の月日より後であれば前年を開始年度として扱う
            If sMD < Now.ToString("MMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) Then
                ' This is an ordinal string compare of MMdd values, so it follows calendar order
                ' only when sMD has exactly four digits. If the closing day has already passed
                ' this year (sMD 0331 while today is 0615), the first period ends eight years
                ' back; otherwise it ends nine years back.
                sYear = Now.AddYears(-8).ToString("yyyy")
            Else
                sYear = Now.AddYears(-9).ToString("yyyy")
            End If
            ' Builds ten periods numbered 1 to 10, each ending one year after the previous. The
            ' tenth ends in sYear + 9, which is next year when the closing day has passed and this
            ' year otherwise.
            For i As Integer = 1 To 10
                hanb = New CLS_C02_HanbNdo.gtypHanbNdo
                Call MakeHanbData(i, CInt(sYear) + (i - 1), sMD, hanb)
                lstHanb.Add(hanb)
            Next

            ' DB接続(BEGIN)
            If CompanyData.Database.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return iAllCount
            End If
            bTran = True

            ' 会社マスタ追加
            iRet = CompanyData.FncInsert(typKaisya, False, PO_ErrMsg)
            ' Each early Return leaves iAllCount at -255 with bTran True, so Finally rolls back
            ' all rows written so far; PO_ErrMsg carries the callee's message.
            If iRet <> 0 Then
                Return iAllCount
            End If

            For i As Integer = 0 To lstHanb.Count - 1
                ' If any one period insert fails, the whole run aborts, so the company is stored
                ' either with all ten periods or not at all.
                iRet = m_clsHanbNdo.FncInsert(lstHanb(i), False, PO_ErrMsg, txtCd.Text)
                If iRet <> 0 Then
                    Return iAllCount
                End If
            Next

            ' Marks stage 0 on the progress form. The following DoEvents lets that form process a
            ' pending click on its close button, so CancelClicked can be seen.
            m_frmSyori.CountUp(iCount)

            ' 閉じるが押下されたか
            Application.DoEvents()
            ' Cancellation is checked only at these stage boundaries. A cancel returns -255 with a
            ' message, and Finally rolls back the open transaction.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return iAllCount
            End If
            ' Advances to stage 1. Both default-master creation and the GetDefMstCd lookup then
            ' report through CountUp(1).
            iCount += 1

            ' 規定値のマスタ登録
            iRet = MasterCopyFunctions.FncMakeDefaultData(PO_ErrMsg, iCount)
            If iRet <> 0 Then
                Return iAllCount
            End If

            m_frmSyori.CountUp(iCount)

            ' 閉じるが押下されたか
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return iAllCount
            End If

            ' 各種設定を決定する場合、DBからすべての初期登録する値を取ってくる
            iRet = MasterCopyFunctions.GetDefMstCd(PO_ErrMsg)
            ' A failure here also undoes the company, the periods and the default masters already
            ' inserted.
            If iRet <> 0 Then
                Return iAllCount
            End If

            m_frmSyori.CountUp(iCount)

            ' 閉じるが押下されたか
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return iAllCount
            End If

            ' 以降がマスタコピー
            iCount += 1

            ' 仮のリスト
            m_ListCopyMst.Clear()

            ' Collects copy definitions from the ticked boxes: only controls on pnlCopyMst whose
            ' runtime type name is Ctl_ColorCheck count, and each Tag holds the typeCopyMst set by
            ' SetCopyMst. The list is built even without a source company, but only the copy below
            ' uses it.
            For Each ctlSyori As Control In pnlCopyMst.Controls
                If TypeName(ctlSyori) = "Ctl_ColorCheck" Then
                    Dim chk As CheckBox = DirectCast(ctlSyori, CheckBox)
                    If chk.Checked Then
                        Dim typSyori As typeCopyMst = New typeCopyMst
                        typSyori = DirectCast(chk.Tag, typeCopyMst)
                        m_ListCopyMst.Add(typSyori)
                    End If
                End If
            Next
            ' With no source company, the copy stage is skipped and the run commits right after
            ' the default masters.
            If cboCopyKaisya.Text <> "" Then
                ' 会社コードの部分だけを取得
                sCopyKaisya99 = cboCopyKaisya.Text.Substring(0, cboCopyKaisya.Text.IndexOf(":"))
                ' The source code is the combo text before the first colon, so 0001:name gives
                ' 0001. Text without a colon makes IndexOf return -1, Substring throws, and the
                ' run ends in the Catch block with a rollback.
                iRet = MasterCopyFunctions.FncMakeCopyMst(m_ListCopyMst, sCopyKaisya99, PO_ErrMsg, iCount)
                If iRet <> 0 Then
                    Return iAllCount
                End If
                m_frmSyori.CountUp(iCount)

                ' 閉じるが押下されたか
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Return iAllCount
                End If
            End If

            ' DB接続(COMMIT)
            CompanyData.Database.Commit() : bTran = False

            ' Success is set only after Commit, so the rollback test in Finally is false and bTran
            ' is already False.
            iAllCount = 0
            Return iAllCount

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so ReflectedType and Name
            ' identify this class and SetKaisyaData. The message is shown in Finally rather than
            ' returned in PO_ErrMsg, and the function returns -255.
            Dim caller As New System.Diagnostics.StackTrace()
            Dim callerInfo As System.Diagnostics.StackFrame
            callerInfo = caller.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                      callerInfo.GetMethod().ReflectedType.ToString() & vbCrLf &
                      callerInfo.GetMethod().Name
        Finally
            ' Errors while closing the progress form are swallowed so the form is still re-enabled
            ' and the rollback below still runs.
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' sErrMsg is set only in the Catch block; failures reported through PO_ErrMsg are left
            ' for the caller to display.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "会社データ新規追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Finally runs after every Return, so this is the single rollback point for early
            ' returns, cancellation and exceptions; it runs after the message box closes.
            If iAllCount <> 0 And bTran Then
                CompanyData.Database.RollBack() : bTran = False
            End If
        End Try
        ' Reached only after the Catch block, with iAllCount still -255.
        Return iAllCount
    End Function

    ''' <summary>
    ''' マスタコピー
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetCopyMst(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 once every check box is configured, or -255 with the exception text in
        ' PO_ErrMsg.
        Dim iAllCount As Integer = -255
        ' One typeCopyMst is reused for every entry. Each block sets sTableNm and sErrCheckTbl,
        ' stores the value in Tag, then calls Initialize to reset it before the next block fills
        ' it again.
        Dim syori As typeCopyMst = New typeCopyMst

        Try
            ' SetKaisyaData casts this Tag back to typeCopyMst when the box is ticked; Text only
            ' labels the box for the user.
            With CopyMstCheck1
                .Text = "得意先マスタ" : .Visible = True

                syori.sTableNm = "M32_TOKSK"
                ' sErrCheckTbl holds display names of other masters, comma-separated, or is empty
                ' when the entry depends on none.
                syori.sErrCheckTbl = "通貨マスタ" ' この項目が存在しなければ登録しない
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck2
                .Text = "納入先マスタ" : .Visible = True

                syori.sTableNm = "M33_NOUNYUSAKI"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck3
                .Text = "仕入先マスタ" : .Visible = True

                syori.sTableNm = "M42_SIRSK"
                syori.sErrCheckTbl = "通貨マスタ" ' この項目が存在しなければ登録しない
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck4
                .Text = "直送先マスタ" : .Visible = True

                syori.sTableNm = "M34_CHOKUSOSAKI"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck5
                .Text = "商品マスタ" : .Visible = True

                syori.sTableNm = "M52_HIN"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck6
                .Text = "倉庫マスタ" : .Visible = True

                syori.sTableNm = "M50_SOUKO"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyMstCheck7
                .Text = "事業所マスタ" : .Visible = True

                syori.sTableNm = "M20_JIGYOUSYO"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck8
                .Text = "部課マスタ" : .Visible = True

                syori.sTableNm = "M28_BUKA"
                syori.sErrCheckTbl = "事業所マスタ" ' 現在は事業所に紐づく形
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck9
                .Text = "担当者マスタ" : .Visible = True

                syori.sTableNm = "M29_TANTO"
                syori.sErrCheckTbl = "部課マスタ" ' 現在は部課に紐づく形
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck10
                .Text = "得意先分類マスタ" : .Visible = True

                syori.sTableNm = "M31_TOKSK_BNR"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck11
                .Text = "仕入先分類マスタ" : .Visible = True

                syori.sTableNm = "M41_SIRSK_BNR"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck12
                .Text = "商品分類マスタ" : .Visible = True

                syori.sTableNm = "M51_HIN_BNR"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck13
                .Text = "単位マスタ" : .Visible = True

                syori.sTableNm = "M21_TANI"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck14
                .Text = "敬称マスタ" : .Visible = True

                syori.sTableNm = "M22_KEISYO"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck15
                .Text = "地区マスタ" : .Visible = True

                syori.sTableNm = "M27_TIKU"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck16
                .Text = "倉庫分類マスタ" : .Visible = True

                syori.sTableNm = "M49_SOUKO_BNR"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck17
                .Text = "見積摘要マスタ" : .Visible = True

                syori.sTableNm = "M07_MIT_TEKIYO"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck18
                .Text = "商品種別マスタ" : .Visible = True

                syori.sTableNm = "M62_HIN_SYU"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck19
                .Text = "摘要マスタ" : .Visible = True

                syori.sTableNm = "M08_TEKIYOU"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck20
                .Text = "口座マスタ" : .Visible = True

                syori.sTableNm = "M24_KOZA"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck21
                .Text = "得意先単価マスタ" : .Visible = True

                syori.sTableNm = "M54_TOKSK_HIN_TNK"
                ' A dependency list can name several masters; each of them is configured as its
                ' own entry in this method.
                syori.sErrCheckTbl = "得意先マスタ,商品マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck22
                .Text = "仕入先単価マスタ" : .Visible = True

                syori.sTableNm = "M55_SIRSK_HIN_TNK"
                syori.sErrCheckTbl = "仕入先マスタ,商品マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck23
                .Text = "数量別売上単価マスタ" : .Visible = True

                syori.sTableNm = "M56_T_N_HIN_SUR_TNK"
                syori.sErrCheckTbl = "商品マスタ,得意先マスタ,納入先マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck24
                .Text = "回収支払方法マスタ" : .Visible = True

                syori.sTableNm = "M23_KAISYU"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck25
                .Text = "印刷用商品コードマスタ" : .Visible = True

                ' Two tables form one selectable item here, listed in sTableNm separated by a
                ' comma.
                syori.sTableNm = "M09_TOKSK_HIN_INSATU,M10_SIRSK_HIN_INSATU"
                syori.sErrCheckTbl = "得意先マスタ,仕入先マスタ,商品マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck26
                .Text = "通貨マスタ" : .Visible = True

                syori.sTableNm = "M65_TUKA"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck27
                .Text = "月別レートマスタ" : .Visible = True

                syori.sTableNm = "M66_RATE"
                syori.sErrCheckTbl = "通貨マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck28
                .Text = "通貨別単価マスタ" : .Visible = True

                syori.sTableNm = "M67_TUKA_TNK"
                syori.sErrCheckTbl = "通貨マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck29
                .Text = "担当者機能制限" : .Visible = True

                syori.sTableNm = "M30_KENGEN"
                syori.sErrCheckTbl = "担当者マスタ" ' この項目が存在しなければ登録しない
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck30
                .Text = "項目スキップ設定" : .Visible = True

                syori.sTableNm = "C11_KOUMOKU"
                syori.sErrCheckTbl = "担当者マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            With CopyItemCheck31
                .Text = "仕訳科目設定マスタ" : .Visible = True

                ' Three tables share one check box through a comma-separated sTableNm.
                syori.sTableNm = "C81_YAYOI,C83_BUGYO,C84_DAIJIN"
                syori.sErrCheckTbl = ""
                .Tag = syori

                syori.Initialize()
            End With


            With CopyItemCheck32
                .Text = "構成品マスタ" : .Visible = True

                syori.sTableNm = "M59_KOUSEI_HD,M59_KOUSEI_BD"
                syori.sErrCheckTbl = "商品マスタ"
                .Tag = syori

                syori.Initialize()
            End With

            iAllCount = 0

        Catch ex As Exception
            Dim caller As New System.Diagnostics.StackTrace()
            Dim callerInfo As System.Diagnostics.StackFrame
            callerInfo = caller.GetFrame(0)
            ' Uses the same frame-0 technique as SetKaisyaData, but the text goes back to the
            ' caller in PO_ErrMsg instead of a message box.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        callerInfo.GetMethod().ReflectedType.ToString() & vbCrLf &
                        callerInfo.GetMethod().Name
        End Try
        Return iAllCount
    End Function

    Private Sub txtNm_Validated(sender As Object, e As EventArgs) Handles txtNm.Validated
        ' Only an empty or whitespace short name is replaced, so a name the user typed is kept;
        ' the full name is copied untrimmed.
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm.Text
        End If
    End Sub
    ''' <summary>
    ''' 半角4桁にパディングする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCd.Validating
        Dim sSetCd As String = ""

        ' Whitespace-only text is left as is. Other text is left-padded with zeros to four
        ' characters (12 becomes 0012), and text of four or more characters is unchanged.
        If txtCd.Text.Trim <> "" Then
            sSetCd = txtCd.Text.PadLeft(4, "0"c)

            txtCd.Text = sSetCd
        End If
    End Sub
    ''' <summary>
    ''' 半角年度から計算を行い半角月度を作成する
    ''' </summary>
    ''' <param name="PI_kisu"></param>
    ''' <param name="PI_Nen"></param>
    ''' <param name="PI_Md"></param>
    ''' <param name="PO_hanb"></param>
    ''' <remarks></remarks>
    Private Sub MakeHanbData(PI_kisu As Integer, PI_Nen As Integer, PI_Md As String, ByRef PO_hanb As CLS_C02_HanbNdo.gtypHanbNdo)

        ' Twelve slots, indices 0 to 11, which FK01_CalcNenkanMonSimYmd fills.
        Dim sHanbStr(11) As String

        PO_hanb.Initialize()

        PO_hanb.Initialize()

        ' SETL_YMD is derived from the year plus the closing month-day. KISU is the period number
        ' 1 to 10 passed in by SetKaisyaData.
        PO_hanb.SETL_YMD = Com06.Com06_DDto99(PI_Nen & PI_Md)
        PO_hanb.KISU = PI_kisu
        ' In leap years a 0228 closing becomes 0229. For leap year Y, Y-02-28 plus two days is
        ' Y-03-01, and one year earlier gives a start of (Y-1)0301; TO_YMD and SETL_YMD are then
        ' rebuilt from Y0229.
        If PI_Md = "0228" Then
            '入力された年度が閏年の場合
            If DateTime.IsLeapYear(Com06.Com06_ToDate(PI_Nen & "0101", False).Year) Then
                PO_hanb.FROM_YMD = Com06.Com06_ToDate(PI_Nen & PI_Md, Com06.DATESTR_TYPE.YMD).AddDays(2).AddYears(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                PO_hanb.TO_YMD = PI_Nen & "0229"
                PO_hanb.SETL_YMD = Com06.Com06_DDto99(PI_Nen & "0229")
            Else
                ' Adding the day before subtracting the year matters when Y-1 is a leap year. This
                ' order gives (Y-1)0301, while the reverse would give (Y-1)0229.
                PO_hanb.FROM_YMD = Com06.Com06_ToDate(PI_Nen & PI_Md, Com06.DATESTR_TYPE.YMD).AddDays(1).AddYears(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                PO_hanb.TO_YMD = PI_Nen & PI_Md
            End If

        Else
            ' The period starts the day after the previous year's closing day. For 0331 and year
            ' Y, Y-03-31 plus one day is Y-04-01, one year earlier is (Y-1)0401, and the period
            ' ends at Y0331.
            PO_hanb.FROM_YMD = Com06.Com06_ToDate(PI_Nen & PI_Md, Com06.DATESTR_TYPE.YMD).AddDays(1).AddYears(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_hanb.TO_YMD = PI_Nen & PI_Md
        End If

        ' Fills the twelve monthly values from SETL_YMD and FROM_YMD, so both must be final before
        ' this call, including the 0229 adjustment.
        Call FK01.FK01_CalcNenkanMonSimYmd(PO_hanb.SETL_YMD, PO_hanb.FROM_YMD, sHanbStr, "")

        PO_hanb.MON_SIMYMD_1 = sHanbStr(0).ToString
        PO_hanb.MON_SIMYMD_2 = sHanbStr(1).ToString
        PO_hanb.MON_SIMYMD_3 = sHanbStr(2).ToString
        PO_hanb.MON_SIMYMD_4 = sHanbStr(3).ToString
        PO_hanb.MON_SIMYMD_5 = sHanbStr(4).ToString
        PO_hanb.MON_SIMYMD_6 = sHanbStr(5).ToString
        PO_hanb.MON_SIMYMD_7 = sHanbStr(6).ToString
        PO_hanb.MON_SIMYMD_8 = sHanbStr(7).ToString
        PO_hanb.MON_SIMYMD_9 = sHanbStr(8).ToString
        PO_hanb.MON_SIMYMD_10 = sHanbStr(9).ToString
        PO_hanb.MON_SIMYMD_11 = sHanbStr(10).ToString
        PO_hanb.MON_SIMYMD_12 = sHanbStr(11).ToString
    End Sub
    ''' <summary>
    ''' 新規追加用の設定取得
    ''' </summary>
    Private Sub SetNew_UnyoSetting()

        ' チェックボックス選択内容により、運用の色々な切り替え設定の設定
        ' （初期のコントロール初期化は運用設定呼出で既にされているため追加しない項目については無し）

        Select Case True
            ' Select Case True takes the first checked button in order 1 to 4 and stores it as a
            ' one-character digit string; with none checked the value is 0.
            Case radSyosu_Tanka_1.Checked
                m_TankaSyosuDisp = "1"
            Case radSyosu_Tanka_2.Checked
                m_TankaSyosuDisp = "2"
            Case radSyosu_Tanka_3.Checked
                m_TankaSyosuDisp = "3"
            Case radSyosu_Tanka_4.Checked
                m_TankaSyosuDisp = "4"
            Case Else
                m_TankaSyosuDisp = "0" ' デフォルト 0
        End Select

        ' 数量小数点設定
        Select Case True
            ' Same selection rule for the quantity setting, stored in m_SurSyosuDisp.
            Case radSyosu_Sur_1.Checked
                m_SurSyosuDisp = "1"
            Case radSyosu_Sur_2.Checked
                m_SurSyosuDisp = "2"
            Case radSyosu_Sur_3.Checked
                m_SurSyosuDisp = "3"
            Case radSyosu_Sur_4.Checked
                m_SurSyosuDisp = "4"
            Case Else
                m_SurSyosuDisp = "0" ' デフォルト 0
        End Select

        ' 重量小数点設定
        Select Case True
            ' Same selection rule for the weight setting, stored in m_JurSyosuDisp.
            Case radSyosu_Jur_1.Checked
                m_JurSyosuDisp = "1"
            Case radSyosu_Jur_2.Checked
                m_JurSyosuDisp = "2"
            Case radSyosu_Jur_3.Checked
                m_JurSyosuDisp = "3"
            Case radSyosu_Jur_4.Checked
                m_JurSyosuDisp = "4"
            Case Else
                m_JurSyosuDisp = "0" ' デフォルト 0
        End Select

    End Sub

End Class
