Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 114 納品書（DL11）：アップロード（F7）が伝票ごとに呼ぶ WebReport の電子帳簿登録（MDL_FK30_WebReport.WRUploadProcess）が、
''' 電子帳簿 Index（App_WR11_CHOBO）に行を足し、出力した PDF を Azure のファイル共有（契約 ID の共有の tk\ユーザー名\CHOBO_ID.pdf）へ
''' WindowsAzure.Storage で上げること。接続先は WebReport の運用設定（App_WR01_UNYO の ST_USER・ST_KEY）のアカウントで、
''' ここではファイル共有の代替（stubs/azurefiles、起動しておく）が受け、ファイルはその保存先（AZF_DIR、既定 /tmp/azurefiles-standin）に置かれる。
''' WebReport ユーザー名は ZTAZF1（その行とファイルは後で消す）。
''' </summary>
<Collection("FK01")>
Public Class DL11WebReportTests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' WebReport user name under which the Index rows and the uploaded file are stored and later
    ''' deleted.
    ''' </summary>
    Private Const C_USER As String = "ZTAZF1"

    Public Sub New()
        ' Only program and company are passed, because no form is opened here.
        MyBase.New("DL11", C_KAI)
    End Sub

    Private Shared Function StoreDir() As String
        Return Path.Combine(If(Environment.GetEnvironmentVariable("AZF_DIR"), "/tmp/azurefiles-standin"), FK01.gunyWR_KEIYAKU_ID, "tk", C_USER)
    End Function

    Protected Overrides Sub Cleanup()
        Dim errMsg As String = ""
        ' Index rows are deleted only if the connection succeeds and leaves a connection object.
        If MDL_FK30_WebReport.ConnectToWebReportDB(errMsg) = 0 AndAlso MDL_FK30_WebReport.gcnnWReport IsNot Nothing Then
            MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM App_WR11_CHOBO WHERE USER_NAME = @user", 0, New SqlParameter("@user", C_USER))
        End If
        If Directory.Exists(StoreDir()) Then Directory.Delete(StoreDir(), True)
    End Sub

    <Fact>
    Public Sub WRUploadProcess_AddsIndexRowAndUploadsPdfToShare()
        Dim errMsg As String = ""
        ' Connection, contract info and Azure settings must each return 0 before the upload is
        ' tried.
        Assert.Equal(0, MDL_FK30_WebReport.ConnectToWebReportDB(errMsg))
        Assert.Equal(0, MDL_FK30_WebReport.GetWRKeiyakuInfo(errMsg))
        Assert.Equal(0, MDL_FK30_WebReport.GetWRAzureInfo(errMsg))

        ' The file name joins user, report name, date, amount and a title with double underscores;
        ' it is expected back unchanged as DW_FILE_NM.
        Dim pdf As String = Path.Combine(m_dir, "ZTAZF1__納品書__20261214__1100__テスト.pdf")
        ' A minimal body with a PDF header and end marker; the same bytes must be read back from
        ' the share.
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf & "%%EOF" & vbLf)
        File.WriteAllBytes(pdf, bytes)
        Dim up As New MDL_FK30_WebReport.gtypWRUploadData
        up.initialize()
        up.TKbn = "tk"
        up.DataNo = "990193"
        up.DenNo = "990193"
        up.DenYmd = "20261214"
        up.TorihikiskCd = "ZTAZF"
        up.TorihikiskNm1 = "テスト得意先"
        up.FilePath = pdf
        up.PgId = "DL11"
        up.PgNm = "納品書"
        up.GokeiKin = 1100
        up.Inpman = "9999"

        ' WRUploadProcess runs inside a transaction the caller opens, and the caller commits or
        ' rolls back by its return code.
        Assert.Equal(0, MDL_FK30_WebReport.gcnnWReport.BeginTrans())
        Dim ret As Integer = MDL_FK30_WebReport.WRUploadProcess(up, 0, C_USER, errMsg, 0)
        If ret = 0 Then MDL_FK30_WebReport.gcnnWReport.Commit() Else MDL_FK30_WebReport.gcnnWReport.RollBack()
        ' errMsg is the failure text when the upload did not return 0.
        Assert.True(ret = 0, errMsg)

        Dim ds As New DataSet
        MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter("SELECT CHOBO_ID, UP_FILE_NM, DW_FILE_NM FROM App_WR11_CHOBO WHERE USER_NAME = @user", ds, "c",
                                                     New SqlParameter("@user", C_USER))
        Assert.Equal(1, ds.Tables("c").Rows.Count)
        Dim row As DataRow = ds.Tables("c").Rows(0)
        Assert.Equal(Path.GetFileName(pdf), row("DW_FILE_NM").ToString.Trim)
        ' The stored name is CHOBO_ID plus .pdf, while DW_FILE_NM keeps the original file name.
        Assert.Equal(row("CHOBO_ID").ToString.Trim & ".pdf", row("UP_FILE_NM").ToString.Trim)
        ' The file under StoreDir must hold exactly the bytes written above.
        Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(StoreDir(), row("UP_FILE_NM").ToString.Trim)))
    End Sub

    ''' <summary>契約 ID の共有がまだないとき、アップロード（UploadWRChobo）が作った共有に契約サイズ（KEIYAKU_SIZE）の容量が付くこと（代替は容量を 保存先.meta\共有.quota に置く）</summary>
    <Fact>
    Public Sub UploadWRChobo_GivesANewShareTheContractSize()
        Dim errMsg As String = ""
        Assert.Equal(0, MDL_FK30_WebReport.ConnectToWebReportDB(errMsg))
        Assert.Equal(0, MDL_FK30_WebReport.GetWRKeiyakuInfo(errMsg))
        Assert.Equal(0, MDL_FK30_WebReport.GetWRAzureInfo(errMsg))
        Dim dir As String = If(Environment.GetEnvironmentVariable("AZF_DIR"), "/tmp/azurefiles-standin")
        Dim share As String = Path.Combine(dir, FK01.gunyWR_KEIYAKU_ID)
        Dim quota As String = Path.Combine(dir & ".meta", FK01.gunyWR_KEIYAKU_ID & ".quota")
        ' Any existing quota is kept so the Finally block can restore it.
        Dim oldQuota As String = If(File.Exists(quota), File.ReadAllText(quota), Nothing)
        Dim pdf As String = Path.Combine(m_dir, "ZTAZF1.pdf")
        File.WriteAllText(pdf, "%PDF-1.4")
        ' An existing share is moved aside so UploadWRChobo has to create the share itself.
        If Directory.Exists(share) Then Directory.Move(share, share & ".ztazf")
        Try
            Assert.True(MDL_FK30_WebReport.UploadWRChobo("tk", C_USER, "DL11", "ZTAZF1", pdf, errMsg) = 0, errMsg)
            ' The quota text must equal the contract's KEIYAKU_SIZE, compared as a string.
            Assert.Equal(MDL_FK30_WebReport.m_WRKeiyakuInfo.KEIYAKU_SIZE, File.ReadAllText(quota).Trim)
        Finally
            ' The share created by the test is removed, the original share is moved back, and the
            ' old quota is restored or the new quota file deleted.
            If Directory.Exists(share) Then Directory.Delete(share, True)
            If Directory.Exists(share & ".ztazf") Then Directory.Move(share & ".ztazf", share)
            If oldQuota IsNot Nothing Then File.WriteAllText(quota, oldQuota) Else File.Delete(quota)
        End Try
    End Sub

End Class
