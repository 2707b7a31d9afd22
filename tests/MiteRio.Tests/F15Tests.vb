' Tests the backup batch on its own rather than through ProgramTestBase. The constructor makes a
' unique temporary directory with bk and cp folders, opens the main database, sets company ZT01
' and the other globals, and clears ZT01's settings. Dispose clears them again, disposes the
' connection and deletes the directory. SetUnyo writes one setting under the F15 program ID. Two
' tests call BackupBatch.BatchBackup directly; the third starts the program as a separate process,
' which reads company 0001's settings, so that test saves and then restores them.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' 045 データベースバックアップ（F15）：バッチのバックアップとコピー、履歴（&lt;DB&gt;_n.bak）の世代の回し方、起動引数 batch / copy_on。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 運用情報はテスト用の会社 ZT01 に書き（プログラムから起動するテストは会社 0001 の値を書いて後で戻す）、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F15Tests
    Implements IDisposable

    Private ReadOnly m_dir As String
    Private ReadOnly m_bkDir As String
    Private ReadOnly m_cpDir As String

    Public Sub New()
        ' The GUID makes the directory unique for each test instance, so files from another run
        ' cannot be mistaken for this run's backups.
        m_dir = Path.Combine(Path.GetTempPath(), "F15Tests_" & Guid.NewGuid.ToString("N"))
        m_bkDir = Path.Combine(m_dir, "bk")
        m_cpDir = Path.Combine(m_dir, "cp")
        Directory.CreateDirectory(m_bkDir)
        Directory.CreateDirectory(m_cpDir)
        FK01.gcnnMain = ProgramTestBase.OpenMainDb(m_dir)
        FK01.gstrKaiCd = "ZT01"
        FK01.gstrInpMan = "9999"
        FK01.gstrPgID = MDL_F15_Main.C_PG_ID
        FK01.gstrMyLogDirNm = m_dir
        ' Clearing at construction also removes ZT01 settings left by an earlier run that stopped
        ' before Dispose.
        Cleanup()
    End Sub

    Private Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", "ZT01"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup()
        FK01.gcnnMain.Dispose()
        ' A failed directory delete is ignored, so Dispose still returns after the connection is
        ' closed.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    Private Sub SetUnyo(ByVal PI_Key As String, ByVal PI_Val As String)
        Dim err As String = ""
        Assert.Equal(0, FK01.FK01_WriteUnyoInfo(MDL_F15_Main.C_PG_ID, "", PI_Key, PI_Val, err))
    End Sub

    <Fact>
    Public Sub BatchBackup_WritesTheDatabaseIntoBackupDir_AndCopiesItToCopyDir()
        SetUnyo("BackupDir", m_bkDir)
        SetUnyo("CopyDir", m_cpDir)

        ' True asks for the copy as well; the generation test passes False and expects the copy
        ' folder to stay empty.
        BackupBatch.BatchBackup(True)

        '<DB>.bak：データベースの表（目次に表名と TABLE DATA）
        Dim bak As String = Path.Combine(m_bkDir, "MiteRio.bak")
        Assert.True(File.Exists(bak))
        ' The bytes are decoded as ASCII only to search for a table name and the section marker.
        Dim text As String = Encoding.ASCII.GetString(File.ReadAllBytes(bak))
        Assert.Contains("c12_program", text)
        Assert.Contains("TABLE DATA", text)
        ' The copy must be byte-for-byte the same as the backup.
        Assert.Equal(File.ReadAllBytes(bak), File.ReadAllBytes(Path.Combine(m_cpDir, "MiteRio.bak")))
        ' The log file name carries the current year and month as yyyyMM.
        Dim log As String = File.ReadAllText(Path.Combine(m_dir, "BatchBackUp_" & Now.ToString("yyyyMM") & ".log"))
        Assert.Contains("バックアップ終了", log)
        Assert.Contains("コピー終了", log)
    End Sub

    <Fact>
    Public Sub BatchBackup_KeepsBackupRirekiSuGenerations_OldestDropped()
        SetUnyo("BackupDir", m_bkDir)
        SetUnyo("BackupRirekiSu", "3")
        Dim runs As New List(Of Byte())
        ' After each of the four runs, the plain .bak is kept so the older generations can be
        ' matched against them.
        For i As Integer = 1 To 4
            BackupBatch.BatchBackup(False)
            runs.Add(File.ReadAllBytes(Path.Combine(m_bkDir, "MiteRio.bak")))
        Next

        '4回目：MiteRio.bak = 4回目、_2 = 3回目、_3 = 2回目、1回目は消える
        Assert.Equal(runs(2), File.ReadAllBytes(Path.Combine(m_bkDir, "MiteRio_2.bak")))
        Assert.Equal(runs(1), File.ReadAllBytes(Path.Combine(m_bkDir, "MiteRio_3.bak")))
        ' With 3 generations the files are MiteRio.bak, _2 and _3; the first run is removed rather
        ' than shifted to _4.
        Assert.False(File.Exists(Path.Combine(m_bkDir, "MiteRio_4.bak")))
        ' BatchBackup(False) copies nothing.
        Assert.Empty(Directory.GetFiles(m_cpDir))
    End Sub

    <Fact>
    Public Sub Main_BatchArgumentBacksUpWithoutForm_CopyOnAddsTheCopy()
        '起動されるプログラムは会社 0001 の運用情報を読む：今の値を控えて後で戻す
        FK01.gstrKaiCd = "0001"
        Dim keys() As String = {"BackupDir", "CopyDir"}
        Dim saved(keys.Length - 1) As String
        Dim found(keys.Length - 1) As Boolean
        Dim err As String = ""
        For i As Integer = 0 To keys.Length - 1
            ' found records whether each key had a value (a result of 0), so Finally knows whether
            ' to restore it or delete the row the test adds.
            found(i) = (FK01.FK01_GetUnyoInfoOne(MDL_F15_Main.C_PG_ID, "", keys(i), saved(i), err) = 0)
        Next
        Try
            SetUnyo("BackupDir", m_bkDir)
            SetUnyo("CopyDir", m_cpDir)

            ' A plain "batch" argument backs up without copying.
            RunF15("batch")
            Assert.True(File.Exists(Path.Combine(m_bkDir, "MiteRio.bak")))
            Assert.Empty(Directory.GetFiles(m_cpDir))

            ' The second run shifts the first backup to _2 and, with copy_on, also writes the
            ' copy.
            RunF15("batch copy_on")
            Assert.True(File.Exists(Path.Combine(m_bkDir, "MiteRio_2.bak")))
            Assert.True(File.Exists(Path.Combine(m_cpDir, "MiteRio.bak")))
        Finally
            ' Finally restores company 0001's settings even when an assertion above fails.
            For i As Integer = 0 To keys.Length - 1
                If found(i) Then
                    SetUnyo(keys(i), saved(i))
                Else
                    ' Keys that did not exist before are deleted rather than left holding test
                    ' paths.
                    FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = @pg AND TAN_CD = '' AND UNYO_KEY = @key", 0,
                                         New SqlParameter("@kai", "0001"), New SqlParameter("@pg", MDL_F15_Main.C_PG_ID), New SqlParameter("@key", keys(i)))
                End If
            Next
        End Try
    End Sub

    ''' <summary>FkHb_F15.exe をメニューと同じ引数（会社 担当者 端末 端末名）に PI_Args を足して起動し、終わるのを待つ</summary>
    Private Shared Sub RunF15(ByVal PI_Args As String)
        Dim psi As New ProcessStartInfo(GetType(MDL_F15_Main).Assembly.Location, "0001 9999 ZT01 ZTPC1 " & PI_Args)
        ' UseShellExecute False starts the executable directly without going through the shell.
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            ' Waits up to 120 seconds; a timeout or a non-zero exit code fails the test.
            Assert.True(p.WaitForExit(120000))
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub
End Class
