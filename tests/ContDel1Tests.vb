''' <summary>
''' 要素の削除 and 節点の削除 (ContDel1).
''' </summary>
Public Class ContDel1Tests
    ''' <summary>
    ''' Delete opens the form from the given menu item, types the numbers and returns the titles of
    ''' the message boxes, each answered OK.
    ''' </summary>
    Private Shared Function Delete(ByVal item As MenuItem, ByVal numbers As String) As List(Of String)
        item.PerformClick()
        Dim F As ContDel1 = TestUtil.Find(Of ContDel1)()
        F.TextBox1.Text = numbers
        Return TestUtil.Answer(DialogResult.OK, Sub() F.Button1.PerformClick())
    End Function

    <Fact>
    Public Sub DeletesTwoElements()
        Using t As New TestUtil()
            t.Read(t.WriteFile("g.csv", TestUtil.GridData(3, 0)))
            ' The element rows are captured before deletion, so the survivors can be compared in
            ' order.
            Dim rows = Enumerable.Range(1, 8).Select(Function(e) NNelem(e, 1) & "," & NNelem(e, 2) & "," & NNelem(e, 3)).ToList()
            ' The numbers may be unordered and contain spaces; the remaining elements keep their
            ' order.
            Assert.Empty(Delete(t.Menu.MenuFile6, "5, 2"))
            Assert.Equal(6, Nelem)
            Assert.Equal(2, Ndel)
            Assert.Equal({rows(0), rows(2), rows(3), rows(5), rows(6), rows(7)},
                         Enumerable.Range(1, 6).Select(Function(e) NNelem(e, 1) & "," & NNelem(e, 2) & "," & NNelem(e, 3)))
            Assert.Equal(1, KdataChange)
            Dim F As ContDel1 = TestUtil.Find(Of ContDel1)()
            ' After a deletion the form stays open, with an empty box and the new count.
            Assert.Equal("", F.TextBox1.Text)
            Assert.Contains("6", F.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeletesTwoPoints()
        Using t As New TestUtil()
            t.Read(t.WriteFile("g.csv", TestUtil.GridData(3, 1)))
            ' Deleting points 1 and 5 of nine shifts the rest down, leaving 7.
            Assert.Empty(Delete(t.Menu.MenuFile7, "1,5"))
            Assert.Equal(7, Npoint)
            Assert.Equal({10.0F, 20, 0, 20, 0, 10, 20}, X.Skip(1).Take(7))
            Assert.Equal({0F, 0, 10, 10, 20, 20, 20}, Y.Skip(1).Take(7))
            Assert.Equal({10.0F, 20, 20, 40, 40, 50, 60}, Z.Skip(1).Take(7))
        End Using
    End Sub

    <Fact>
    Public Sub RefusesANumberBeyondTheCountAndAnEmptyBox()
        Using t As New TestUtil()
            t.Read(t.WriteFile("g.csv", TestUtil.GridData(3, 0)))
            ' There are only 8 elements, so 9 is refused, and the form is disposed before it is
            ' opened again.
            Assert.Equal({"データエラー"}, Delete(t.Menu.MenuFile6, "1,9"))
            TestUtil.Find(Of ContDel1)().Dispose()
            ' A box holding only a space counts as empty.
            Assert.Equal({"データエラー"}, Delete(t.Menu.MenuFile6, " "))
            ' Neither refusal changed the data or the flag.
            Assert.Equal(8, Nelem)
            Assert.Equal(2, NNelem(1, 2))
            Assert.Equal(0, KdataChange)
        End Using
    End Sub
End Class
