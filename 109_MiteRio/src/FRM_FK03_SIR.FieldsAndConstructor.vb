' Holds this form's screen state and builds the form: the constructor lays out the controls,
' stores the caller's initial conditions and then runs MyInitialize. Any exception is turned into
' a warning box and an Abort dialog result, so the form is never left silently half-initialized.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Labels
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports Microsoft.VisualBasic.Devices

Imports MiteRio.ADO
Imports MiteRio.CASTCommon
Imports MiteRio.CODEMASTER
Imports MiteRio.CmCalc
Imports MiteRio.CmDteFnc
Imports MiteRio.CmExcel
Imports MiteRio.CmSpd
Imports MiteRio.FKCommon
Imports MiteRio.FK03Sir
Imports MiteRio.SIREKI
Imports GrapeCity.Framework.Win


Imports System.ComponentModel
Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

#Region "定数宣言"
#End Region

#Region "クラス変数定義"
    '初期条件格納構造体

#End Region
#Region "モジュール変数の宣言"
    Private m_sSearchYmd_1_Def As String = ""
    Private m_sSearchYmd_2_Def As String = ""

    '該当グループの動的高さ設定変数
    Private m_nGrpJoken2Height_Disp As Integer = 192
    ''' <summary>
    ''' The detail-condition group switches between these two heights when it is shown or hidden,
    ''' and the flag below starts it hidden.
    ''' </summary>
    Private m_nGrpJoken2Height_Hide As Integer = 20

    Private m_IsDispJoken2 As Boolean = False '詳細条件表示フラグ（True:表示、False:非表示）

    'SQL文保持用
    ''' <summary>
    ''' Stays empty until a search builds its SQL.
    ''' </summary>
    Private m_sSql As String = ""

    ''' <summary>
    ''' -1 lies outside every valid row index.
    ''' </summary>
    Private m_nSelectRowIdx As Integer = -1

    '20150904 学習時、初回起動判定用
    Private m_IsFirstCall As Boolean = True
    ' 20150911 [仕入伝票検索]、【更新ボタン】押下後、[総括画面]から[検索]を起動した場合は、「仕入伝票検索」画面上には[更新ボタン]のみ表示　追加　START
    Private m_RefreshOnly_On_Knsk As Boolean = False
    ' 20150911 [仕入伝票検索]、【更新ボタン】押下後、[総括画面]から[検索]を起動した場合は、「仕入伝票検索」画面上には[更新ボタン]のみ表示　追加　END

    Private m_sIniSectionNm As String = ""

    'バックグラウンドエラー用メッセージバッファ
    Private m_sBgErrMsg As String = ""

#End Region

    Public Sub New(ByVal PI_InitialCond As gtypFK03SirInitialCond)
        InitializeComponent()
        Dim sErrMsg As String = ""
        Try
            ' Assigned first, so the value is already in place when MyInitialize runs.
            m_InitialCond = PI_InitialCond
            MyInitialize(sErrMsg)
            Return
        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this constructor, so the message ends with
            ' this class name and .ctor.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Return
        Finally
            ' Runs on both the normal and exception paths; any non-empty message shows a warning
            ' and sets Abort.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
End Class
