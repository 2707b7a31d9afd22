' Checks the FB data screen in two cases. F5 on a date without payments must refuse and leave the
' output folder empty. Closing the form must store the output folder in the program's ini file,
' even when the printer list is empty. Each instance works in its own GUID-named temp folder,
' which Cleanup deletes together with the ZT terminal logs.
Option Explicit On

Imports System.IO
Imports Xunit

''' <summary>
''' 057 FBデータ作成（F51）：作成（F5）が、支払日に当たる支払データが無ければ断り、出力先フォルダにファイルを書かないこと。
''' 画面は Main と同じく New FbTransferForm で作って表示し、支払日と出力先を入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class F51Tests
    Inherits ProgramTestBase

    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "F51Tests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        MyBase.New("F51", "0001")
        ' gstrXlsDirNm is pointed at the folder that holds the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(F51Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        If Directory.Exists(m_Dir) Then Directory.Delete(m_Dir, True)
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Create_RefusesADateWithoutPayments()
        Directory.CreateDirectory(m_Dir)
        Using f As New FbTransferForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtDenYmd").Text = "20991231"
            Ctl(Of Control)(f, "OutputDirBox").Text = m_Dir
            Dim texts = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) Application.DoEvents())
            Assert.Contains("該当するデータがありません。", texts)
            ' No file may appear, so the refusal has to come before anything is written.
            Assert.Empty(Directory.GetFiles(m_Dir))
        End Using
    End Sub

    <Fact>
    Public Sub Close_WithNoPrinterListed_KeepsTheOutputFolder()
        Using f As New FbTransferForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboPrinter").Items.Clear()
            Ctl(Of Control)(f, "OutputDirBox").Text = m_Dir
            ' The printer list is emptied before Close, so closing is checked with no printer to
            ' choose from, and it must show no message.
            Assert.Empty(WithMessages(f, Sub() f.Close(), Sub(t) Application.DoEvents()))
        End Using
        Dim dirNm As String = ""
        ' The ini value is read after the form is disposed, so it shows what closing stored under
        ' section FRM_F51_001, key FbTxtDirNm.
        Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_F51_001", "FbTxtDirNm", dirNm)
        Assert.Equal(m_Dir, dirNm)
    End Sub
End Class
