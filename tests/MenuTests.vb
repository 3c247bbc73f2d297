''' <summary>
''' The menu's own jobs: start, the backup option and 終了. The option file and the recent-file
''' list lie in the program's folder.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    ''' <summary>
    ''' Both files sit in the program folder, not the test folder, so Dispose deletes them after
    ''' each test.
    ''' </summary>
    Private ReadOnly Opt As String = Path.Combine(Application.StartupPath, "ContMenu.tmp")
    Private ReadOnly Rec As String = Path.Combine(Application.StartupPath, "ContUFileA.tmp")

    Private Shared Function Started() As ContMenu
        ' UFileA is shared, and a fresh seven-slot array keeps recent names from an earlier test
        ' out of the menu.
        UFileA = New String(6) {}
        Dim m As New ContMenu()
        m.Show()
        Return m
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        TestUtil.CloseForms()
        File.Delete(Opt)
        File.Delete(Rec)
    End Sub

    <Fact>
    Public Sub StartReadsOptionFileAndRecentFiles()
        ' An option file of 0 and 0 turns the backup off, so MenuItem3 starts unchecked.
        File.WriteAllText(Opt, "0" & vbCrLf & "0" & vbCrLf)
        File.WriteAllText(Rec, "a.csv" & vbCrLf & "b.csv" & vbCrLf)
        Dim m As ContMenu = Started()
        Assert.False(m.MenuItem3.Checked)
        Assert.Equal(0, KdataBackup)
        Assert.Equal("1: a.csv", m.UseFileA1.Text)
        Assert.Equal("2: b.csv", m.UseFileA2.Text)
        Assert.True(m.UseFileA2.Enabled)
        For Each item In {m.UseFileA3, m.UseFileA4, m.UseFileA5, m.UseFileA6}
            Assert.False(item.Enabled)
            Assert.Equal("", item.Text)
        Next
        ' Without the option file, the backup starts on.
        File.Delete(Opt)
        Assert.True(Started().MenuItem3.Checked)
    End Sub

    <Fact>
    Public Sub BackupOptionTogglesAndIsKept()
        File.Delete(Opt)
        Dim m As ContMenu = Started()
        Assert.True(m.MenuItem3.Checked)
        ' Each click flips the check and KdataBackup and keeps the choice for the next Started to
        ' read.
        m.MenuItem3.PerformClick()
        Assert.False(m.MenuItem3.Checked)
        Assert.Equal(0, KdataBackup)
        Assert.False(Started().MenuItem3.Checked)
        m.MenuItem3.PerformClick()
        Assert.Equal(1, KdataBackup)
        Assert.True(Started().MenuItem3.Checked)
    End Sub

    <Fact>
    Public Sub EndWithChangedDataAsksAndNoKeepsRunning()
        Dim m As ContMenu = Started()
        KdataChange = 1
        ' Answering No to the change warning keeps the menu open.
        Dim titles = TestUtil.Answer(DialogResult.No, Sub() m.menuEnd.PerformClick())
        Assert.Equal({"データ変更の警告"}, titles)
        Assert.True(m.Visible)
        ' KdataChange is shared, so it is reset for later tests.
        KdataChange = 0
    End Sub
End Class
