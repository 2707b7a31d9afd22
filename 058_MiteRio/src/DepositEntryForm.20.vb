' Holds the private state structures and enums for a deposit entry form, plus a routine that steps
' to the previous or next voucher. MoveDenpyo starts from the voucher number in txtDenNo. It
' queries D71_NYUKN_HD for the nearest lower or higher DEN_NO within the current company, then
' reloads that voucher's header through _depositData.GetDenpyoLst into the header controls and
' m_Target. The form's m_Mode decides whether unsaved input needs confirmation first, and whether
' the detail area is then entered for editing or deletion. Errors gather in one message string
' that the Finally block shows once.
Option Strict Off
Option Explicit On

Imports System.Text


Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001



#Region "メンバー変数・列挙体"
    ''-----------------------------------------------
    ''メンバー変数
    ''-----------------------------------------------

    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim RowAdd As Boolean
        Dim RowDel As Boolean
        Dim RowMov As Boolean
        Dim DbKousin As Boolean

        ''' <summary>
        ''' Initialize grants every permission, so it must be called explicitly, because a
        ''' Structure's Boolean fields otherwise start as False.
        ''' </summary>
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    Private Structure typBdTotal
        Dim LineCnt As Integer
        Dim AmountTotal As Decimal

        ''' <summary>
        ''' Zeroes both the line count and the amount total.
        ''' </summary>
        Public Sub Initialize()
            LineCnt = 0
            AmountTotal = 0
        End Sub
    End Structure

    Private Structure typTarget
        Dim DATA_NO As Integer
        Dim NYUDEN_SYU_FL As FKDef.genmNyuShaDenSyuFl

        ''' <summary>
        ''' MoveDenpyo calls this when no voucher can be loaded, so the radio setting falls back to
        ''' the Normal type with DATA_NO 0.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0
            NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal
        End Sub
    End Structure

    Private Structure typKjnDate
        Dim StartUpSysYmd As String

        ''新規行追加時、画面上かならずセットされている日付
        Dim DefaultDenYmd As String

        ''' <summary>
        ''' Only DefaultDenYmd is reset; StartUpSysYmd keeps whatever value it already had.
        ''' </summary>
        Public Sub Initialize()
            DefaultDenYmd = ""
        End Sub
    End Structure

    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim SaiWrnMsg As String
        Dim DenNoMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As System.Windows.Forms.Control

        ''' <summary>
        ''' Result starts as Err, so an update counts as failed until something sets it otherwise;
        ''' the focus row and column start at -1, below any valid grid index.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            DenNoMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim TargetPgNm As String
        Dim TargetExeNm As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim DoujiSousaiIdx As Integer
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' Both success flags start False, so entry and kick count as not done until set;
        ''' DoujiSousaiIdx starts at -255.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            TargetPgNm = ""
            TargetExeNm = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiSousaiIdx = -255
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' MoveDenpyo folds the Add and Edit modes to EditSingle and the Delete modes to DeleteSingle;
    ''' InitErr and DoujiSousai pass through it unchanged.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        AddSingle = 1
        EditSingle = 2
        DeleteSingle = 3
        AddMulti = 4
        EditMulti = 5
        DeleteMulti = 6
        DoujiSousai = 7
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        KickKsi = 1
        KickSha = 2
        Mst_NoWait = 3
    End Enum

    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum

    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert = 1
        DataInsert_DoujiSousai = 2
        DataUpdate = 3
        DataDelete = 4
    End Enum

    ''' <summary>
    ''' Count_Dsp and MEI_SEQ share the value 11, so indices 0 to 10 are the display columns and 11
    ''' to 14 follow them; Count_All gives 15 columns in total.
    ''' </summary>
    Private Enum FieldId As Integer
        DelChk = 0
        DENKU_RM = 1
        KOZA_NM = 2
        TEG_NO = 3
        FUR_YMD = 4
        TEG_YMD = 5
        KOZA_SYU_NM = 6
        KIN = 7
        BIKOU = 8
        SIRSK_RM = 9
        CHECK_MK = 10
        Count_Dsp = 11
        MEI_SEQ = 11
        DENKU_CD = 12
        KOZA_CD = 13
        SIRSK_CD = 14
        Count_All = 15
    End Enum

    Private Structure typDoujiSousai
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String
    End Structure

#End Region

#Region "独自拡張①：前後伝票へ移動"
    ''' <summary>
    ''' 前後伝票へ移動
    ''' </summary>
    ''' <param name="PI_ZengoFl">  0:前(現在の伝票No未満で一番大きい伝票No)  
    ''' 　　　　　　　　　　　　　1:後(現在の伝票Noより後で一番小さい伝票No)  </param>
    ''' <remarks></remarks>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)

        ''エラーメッセージ
        Dim sErrMsg As String = ""

        Dim iRet As Integer


        Dim denNoLst As New List(Of ReceiptDataAccess.ReceiptHeader)
        Dim sql As New StringBuilder
        Dim ds As DataSet = Nothing


        Dim nowLast_DenNo As String = "" ''実行前に確定していた、一番後(（※次伝票）or （※NEW)）の伝票NO
        Dim target_DenNo As String = "" ''↑の更に前後の伝票NO


        Try


            ''-----------------------------------------------------
            '' 実行前に確定していた一番後(（※次伝票）or （※NEW)）を取得
            ''-----------------------------------------------------
            nowLast_DenNo = Me.txtDenNo.Text
            ' A blank number becomes "999999999", so the "previous" query returns the highest
            ' existing DEN_NO, and the "next" query normally finds no row.
            If (nowLast_DenNo.Trim = "") Then
                nowLast_DenNo = "999999999"
            End If


            ''-----------------------------------------------------
            '' ※現在の伝票Nｏ未満（or より後）で一番大きい（or 小さい）伝票No
            ''-----------------------------------------------------
            If (PI_ZengoFl = 0) Then
                ''前の伝票
                sql.Length = 0
                sql.AppendLine("SELECT ")
                sql.AppendLine("DEN_NO ")
                sql.AppendLine("FROM ")
                sql.AppendLine("D71_NYUKN_HD ")
                sql.AppendLine("WHERE ")
                ' Single quotes are doubled so each value stays inside its SQL literal; DEN_NO is
                ' compared as text, and the descending order puts the nearest lower number in row
                ' 0.
                sql.AppendLine("DEN_NO < '" & Replace(nowLast_DenNo, "'", "''") & "' AND ")
                sql.AppendLine("KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
                sql.AppendLine("ORDER BY ")
                sql.AppendLine("DEN_NO DESC ")

                ds = New DataSet
                ' Ok means a row exists, for example "000000118" when the current number is
                ' "000000120"; Inv means there is no lower voucher; any other code is a read
                ' failure.
                Select Case FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        target_DenNo = ds.Tables(0).Rows(0)("DEN_NO")

                    Case Com01Def.Com01Err.Inv
                        sErrMsg = "一番前の伝票です。"
                        ' Exit Sub inside Try still runs Finally, which is where this message is
                        ' displayed.
                        Exit Sub

                    Case Else
                        sErrMsg = "入金データの読み込みに失敗しました。"
                        Exit Sub

                End Select


            Else
                ''後の伝票
                sql.Length = 0
                sql.AppendLine("SELECT ")
                sql.AppendLine("DEN_NO ")
                sql.AppendLine("FROM ")
                sql.AppendLine("D71_NYUKN_HD ")
                sql.AppendLine("WHERE ")
                sql.AppendLine("DEN_NO > '" & Replace(nowLast_DenNo, "'", "''") & "' AND ")
                sql.AppendLine("KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
                sql.AppendLine("ORDER BY ")
                ' Ascending order puts the nearest higher number in row 0; the result codes below
                ' are handled the same way as in the previous-voucher branch.
                sql.AppendLine("DEN_NO ASC ")

                ds = New DataSet
                Select Case FK01.gcnnMain.ExecuteAdapter(sql.ToString, ds, "")
                    Case Com01Def.Com01Err.Ok
                        target_DenNo = ds.Tables(0).Rows(0)("DEN_NO")

                    Case Com01Def.Com01Err.Inv
                        sErrMsg = "一番後の伝票です。"
                        Exit Sub

                    Case Else
                        sErrMsg = "入金データの読み込みに失敗しました。"
                        Exit Sub

                End Select


            End If


            ' In any add or edit mode with F5 enabled, the user must confirm discarding input;
            ' answering No exits with an empty message, so nothing is shown and the screen stays
            ' as it was.
            Select Case Me.m_Mode
                Case MyMode.AddSingle, MyMode.EditSingle, MyMode.AddMulti, MyMode.EditMulti

                    If (Me.btnF5.Enabled = True) Then

                        Dim iAnswer As Integer

                        iAnswer = MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If iAnswer <> vbYes Then
                            Exit Sub
                        End If

                    End If

                    Me.m_Mode = MyMode.EditSingle
                Case MyMode.DeleteSingle, MyMode.DeleteMulti
                    Me.m_Mode = MyMode.DeleteSingle
            End Select

            ' The search condition is reset and both bounds are set to the target, so only that
            ' voucher number matches; newest date and highest DATA_NO come first.
            With _depositData.m_Joken
                .Initialize()
                .DenNo_Fr = target_DenNo
                .DenNo_To = target_DenNo
                .OrderBy = "NH.DEN_YMD DESC, NH.DATA_NO DESC"
            End With

            ''-----------------------------------
            '' 伝票情報を取得する

            ''-----------------------------------
            iRet = _depositData.GetDenpyoLst(denNoLst, sErrMsg, True)
            ' A zero return means headers were found; objids stays 0, the first header, unless a
            ' choice is made among several.
            If (iRet = 0) Then


                '' 1件都度検索
                Dim objids As Integer = 0

                ' 同一伝票No複数件、選択表示
                If (denNoLst.Count > 1) Then
                    ' Several headers can share one voucher number, so the user picks one and
                    ' objids receives its index.
                    Call ShowSansyoForDenNo(denNoLst, objids)
                End If

                With denNoLst(objids)

                    Me.txtDenNo.Text = .DEN_NO
                    Me.txtTokskCd.Text = .TOKSK_CD
                    ' Modified is cleared so the loaded code does not count as a user change to
                    ' the text box.
                    Me.txtTokskCd.Modified = False
                    Me.lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2

                End With

                Me.m_Target.DATA_NO = denNoLst(objids).DATA_NO
                Me.m_Target.NYUDEN_SYU_FL = denNoLst(objids).NYUDEN_SYU_FL
                Call Set_radNyuDenSyuFl(Me.m_Target.NYUDEN_SYU_FL)


            Else

                ' On failure the header controls are cleared and m_Target returns to its initial
                ' values, keeping the radio buttons in step.
                Me.txtDenNo.Text = ""
                Me.txtTokskCd.Text = ""
                Me.txtTokskCd.Modified = False
                Me.lblTokskNm.Text = ""

                Call Me.m_Target.Initialize()
                Call Set_radNyuDenSyuFl(Me.m_Target.NYUDEN_SYU_FL)

                ' Return code 15 is passed over silently; any other failure code shows its message
                ' here and then clears it, so Finally does not show it a second time.
                If (iRet <> 15) Then
                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    sErrMsg = ""
                End If

            End If

            Me.txtDenNo.Modified = False
            Me.lblDenNo_Title.Text = "伝票No"

            ' The mode was just folded to EditSingle or DeleteSingle, so this step always opens
            ' the detail area as EditMulti or DeleteMulti.
            Select Case Me.m_Mode
                Case MyMode.AddSingle, MyMode.AddMulti, MyMode.EditSingle, MyMode.EditMulti
                    Call EnterEditModeDetail(MyMode.EditMulti)
                Case MyMode.DeleteSingle, MyMode.DeleteMulti
                    Call EnterEditModeDetail(MyMode.DeleteMulti)
            End Select


        Catch ex As Exception

            ' Frame 0 is this method, so its type and method name are appended to the exception
            ' text before Finally shows it.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If (sErrMsg <> "") Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub
#End Region


End Class
