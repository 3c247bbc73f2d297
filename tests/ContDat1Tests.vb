''' <summary>
''' データ入力・修正 (ContDat1).
''' </summary>
Public Class ContDat1Tests
    ''' <summary>
    ''' Opened opens the form through the menu and returns the open instance.
    ''' </summary>
    Private Shared Function Opened(ByVal t As TestUtil) As ContDat1
        t.Menu.MenuFile1.PerformClick()
        Return TestUtil.Find(Of ContDat1)()
    End Function

    <Fact>
    Public Sub TypesNewDataAndSavesIt()
        Using t As New TestUtil()
            ' The shared data is emptied first, so the grid shows only its new row.
            Npoint = 0
            Nelem = 0
            KindData = 0
            ContCom.Title = ""
            Dim F = Opened(t)
            Assert.Equal(1, F.DataGridView1.Rows.Count)
            F.TextBox1.Text = "入力"
            ' Column 0 is left empty, because 確定 neither checks nor reads it.
            F.DataGridView1.Rows.Add(Nothing, "0", "0", "5")
            F.DataGridView1.Rows.Add(Nothing, "10", "0", "6.5")
            F.DataGridView1.Rows.Add(Nothing, "0", "10", "-7")
            F.DataGridView2.Rows.Add(Nothing, "1", "2", "3")
            F.Button1.PerformClick()
            ' After a successful 確定 the form has closed, so Find returns Nothing.
            Assert.Null(TestUtil.Find(Of ContDat1)())
            Assert.Equal(1, KdataChange)
            Dim f1 = Path.Combine(t.Dir, "n.csv")
            ' Saving and reading again shows that the grid values reached the shared arrays and
            ' the file.
            t.Save(f1, "入力")
            t.Read(f1)
            Assert.Equal("入力", ContCom.Title)
            Assert.Equal(0, KindData)
            Assert.Equal(3, Npoint)
            Assert.Equal(1, Nelem)
            ' Skip(1) drops the unused index 0; after the ReDim each array holds exactly three
            ' values.
            Assert.Equal({0F, 10, 0}, X.Skip(1))
            Assert.Equal({0F, 0, 10}, Y.Skip(1))
            Assert.Equal({5.0F, 6.5F, -7}, Z.Skip(1))
            Assert.Equal({1, 2, 3}, {NNelem(1, 1), NNelem(1, 2), NNelem(1, 3)})
        End Using
    End Sub

    <Fact>
    Public Sub ChangesAValueOfDataThatWasRead()
        Using t As New TestUtil()
            t.Read(t.WriteFile("e.csv", TestUtil.ElemData))
            Dim F = Opened(t)
            Assert.Equal("要素テスト", F.TextBox1.Text)
            ' Four nodes plus the new row make 5 rows; two elements plus the new row make 3.
            Assert.Equal(5, F.DataGridView1.Rows.Count)
            Assert.Equal(3, F.DataGridView2.Rows.Count)
            ' Row 1 is node 2, so only Z(2) changes, to 12.5.
            F.DataGridView1.Rows(1).Cells(3).Value = "12.5"
            F.Button1.PerformClick()
            Assert.Equal({0F, 12.5F, 20, 10}, Z.Skip(1))
            Assert.Equal(2, Nelem)
            Assert.Equal({1, 3, 4}, {NNelem(2, 1), NNelem(2, 2), NNelem(2, 3)})
            Assert.Equal(1, KdataChange)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesAWordAndACornerBeyondTheNodes()
        Using t As New TestUtil()
            t.Read(t.WriteFile("e.csv", TestUtil.ElemData))
            Dim F = Opened(t)
            F.DataGridView1.Rows(0).Cells(1).Value = "abc"
            Assert.Equal({"データエラー"}, TestUtil.Answer(DialogResult.OK, Sub() F.Button1.PerformClick()))
            F.DataGridView1.Rows(0).Cells(1).Value = "3"
            ' Corner 3 of element 2 is set to node 5 while only 4 nodes exist.
            F.DataGridView2.Rows(1).Cells(3).Value = "5"
            Assert.Equal({"データエラー"}, TestUtil.Answer(DialogResult.OK, Sub() F.Button1.PerformClick()))
            ' X(1) is still 0, not the "3" typed, because the refused click wrote nothing.
            Assert.Equal({0F, 10, 10, 0}, X.Skip(1).Take(4))
            Assert.Equal(4, NNelem(2, 3))
            Assert.Equal(0, KdataChange)
            ' A refusal leaves the form open for correction.
            Assert.NotNull(TestUtil.Find(Of ContDat1)())
        End Using
    End Sub
End Class
