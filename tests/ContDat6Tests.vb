''' <summary>
''' ファイル読み込み, 最近使用したファイル and ファイルへ保存 (ContDat6).
''' </summary>
Public Class ContDat6Tests
    ''' <summary>
    ''' AssertElemData checks the contents of ElemData under the given title.
    ''' </summary>
    Private Shared Sub AssertElemData(ByVal title As String)
        Assert.Equal(title, ContCom.Title)
        Assert.Equal(0, KindData)
        Assert.Equal(4, Npoint)
        Assert.Equal(2, Nelem)
        Assert.Equal({0F, 10, 10, 0}, X.Skip(1).Take(4))
        Assert.Equal({0F, 0, 10, 10}, Y.Skip(1).Take(4))
        Assert.Equal({0F, 10, 20, 10}, Z.Skip(1).Take(4))
        Assert.Equal({1, 3, 4}, {NNelem(2, 1), NNelem(2, 2), NNelem(2, 3)})
    End Sub

    <Fact>
    Public Sub ReadsElementAndPointFilesAndRecordsThem()
        Using t As New TestUtil()
            Dim fe = t.WriteFile("e.csv", TestUtil.ElemData)
            ' An empty result means no message box was shown.
            Assert.Empty(t.Read(fe))
            AssertElemData("要素テスト")
            ' Reading clears the change flag.
            Assert.Equal(0, KdataChange)
            Dim fp = t.WriteFile("p.csv", TestUtil.PointData)
            Assert.Empty(t.Read(fp))
            Assert.Equal("点テスト", ContCom.Title)
            Assert.Equal(1, KindData)
            Assert.Equal(3, Npoint)
            Assert.Equal(0, Nelem)
            Assert.Equal({1.5F, 4, 7}, X.Skip(1))
            Assert.Equal({2.0F, 5, 8}, Y.Skip(1))
            Assert.Equal({3.0F, 6, -9}, Z.Skip(1))
            ' The recent list is stored newest first.
            Assert.Equal({fp, fe}, File.ReadAllLines(Path.Combine(t.Dir, "ContUFileA.tmp")))
            Assert.Equal(fp, UFileA(1))
            ' Contour.tmp holds the name of the last file used.
            Assert.Equal(fp, File.ReadAllText(Path.Combine(t.Dir, "Contour.tmp")).Trim())
            Assert.Null(TestUtil.Find(Of ContDat6)())
        End Using
    End Sub

    <Fact>
    Public Sub ReopensARecentFile()
        Using t As New TestUtil()
            Dim fe = t.WriteFile("e.csv", TestUtil.ElemData)
            t.Read(fe)
            t.Read(fe)
            ' Reading the same file twice leaves a single entry.
            Assert.Equal({fe}, File.ReadAllLines(Path.Combine(t.Dir, "ContUFileA.tmp")))
            t.Read(t.WriteFile("p.csv", TestUtil.PointData))
            ' Changed data asks first, as the read menu does; No keeps the data and opens nothing.
            KdataChange = 1
            ' Answering No to the change warning opens no form and keeps the flag.
            Assert.Equal({"データ変更の警告"}, TestUtil.Answer(DialogResult.No, Sub() t.Menu.UseFileA2.PerformClick()))
            Assert.Null(TestUtil.Find(Of ContDat6)())
            Assert.Equal(1, KdataChange)
            ' After p.csv was read, the second recent entry is e.csv.
            TestUtil.Answer(DialogResult.Yes, Sub() t.Menu.UseFileA2.PerformClick())
            Dim F As ContDat6 = TestUtil.Find(Of ContDat6)()
            Assert.Equal(fe, F.TextBox1.Text)
            ' The form comes pre-filled with that name; the data is read only on 実行.
            F.Button2.PerformClick()
            AssertElemData("要素テスト")
            ' Reopening moves the file back to the top of the list.
            Assert.Equal(fe, UFileA(1))
        End Using
    End Sub

    <Fact>
    Public Sub SavesWithTheHeaderAndABackupWhenTheOptionIsOn()
        Using t As New TestUtil()
            Dim fe = t.WriteFile("e.csv", TestUtil.ElemData)
            t.Read(fe)
            KdataChange = 1
            KdataBackup = 1
            Assert.Equal({"ファイル保存完了"}, t.Save(fe, "新しい題"))
            Assert.Equal(0, KdataChange)
            ' The backup holds the file as it was before the save.
            Assert.Equal(TestUtil.ElemData, File.ReadAllText(Path.Combine(t.Dir, "e.bak")))
            t.Read(fe)
            AssertElemData("新しい題")
            KdataBackup = 0
            ' With the option off, neither save touches e.bak, and no f.bak is made.
            t.Save(fe, "三番目")
            t.Save(Path.Combine(t.Dir, "f.csv"), "三番目")
            ' The same data and title give identical files, whatever their names.
            Assert.Equal(File.ReadAllText(fe), File.ReadAllText(Path.Combine(t.Dir, "f.csv")))
            Assert.Equal(TestUtil.ElemData, File.ReadAllText(Path.Combine(t.Dir, "e.bak")))
            Assert.False(File.Exists(Path.Combine(t.Dir, "f.bak")))
        End Using
    End Sub

    <Fact>
    Public Sub RefusesAMissingFileOrAnEmptyName()
        Using t As New TestUtil()
            t.Read(t.WriteFile("e.csv", TestUtil.ElemData))
            ' A missing file shows an error, keeps the form open and leaves the data unchanged.
            Assert.Equal({"データエラー"}, t.Read(Path.Combine(t.Dir, "none.csv")))
            Assert.NotNull(TestUtil.Find(Of ContDat6)())
            AssertElemData("要素テスト")
            ' An empty name is refused before any backup can be made.
            Assert.Equal({"データエラー"}, t.Save("", "題"))
            Assert.False(File.Exists(Path.Combine(t.Dir, "e.bak")))
        End Using
    End Sub
End Class
