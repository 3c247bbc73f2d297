''' <summary>
''' 要素の生成 (ContDat3) and the rules that generation rests on.
''' </summary>
Public Class ContDat3Tests
    Private Shared Function Area(ByVal e As Integer) As Single
        Dim a As Single
        AreaCalc(a, X(NNelem(e, 1)), Y(NNelem(e, 1)), X(NNelem(e, 2)), Y(NNelem(e, 2)), X(NNelem(e, 3)), Y(NNelem(e, 3)))
        Return a
    End Function

    ''' <summary>
    ''' Runs 生成 on the points of text, and checks what every generation must give: all elements
    ''' counter-clockwise, every point used, no point of the field covered twice.
    ''' </summary>
    Private Shared Sub Generate(ByVal t As TestUtil, ByVal text As String)
        t.Read(t.WriteFile("p.csv", text))
        t.Menu.MenuFile5.PerformClick()
        Dim F As ContDat3 = TestUtil.Find(Of ContDat3)()
        F.Button1.PerformClick()
        Assert.Equal(0, KindData)
        Assert.Equal(1, KdataChange)
        Dim used As New HashSet(Of Integer)
        For e = 1 To Nelem
            Assert.True(Area(e) > 0, "element " & e & " is not counter-clockwise")
            For m = 1 To 3
                used.Add(NNelem(e, m))
            Next
        Next
        Assert.Equal(Npoint, used.Count)
        Dim xmax = X.Skip(1).Take(Npoint).Max(), ymax = Y.Skip(1).Take(Npoint).Max()
        For px = 0.13F To xmax Step 0.77F
            For py = 0.11F To ymax Step 0.73F
                Dim n = 0
                For e = 1 To Nelem
                    Dim inside = True
                    For m = 1 To 3
                        Dim a As Single
                        AreaCalc(a, X(NNelem(e, m)), Y(NNelem(e, m)), X(NNelem(e, m Mod 3 + 1)), Y(NNelem(e, m Mod 3 + 1)), px, py)
                        If a <= 0.0001 Then inside = False
                    Next
                    If inside Then n += 1
                Next
                Assert.True(n <= 1, "(" & px & ", " & py & ") lies in " & n & " elements")
            Next
        Next
    End Sub

    <Fact>
    Public Sub GeneratesTheGridOfFourByFourPoints()
        Using t As New TestUtil()
            Generate(t, TestUtil.GridData(4, 1))
            Assert.Equal(18, Nelem)
            Dim sides As New Dictionary(Of String, Integer)
            For e = 1 To Nelem
                For m = 1 To 3
                    Dim a = NNelem(e, m), b = NNelem(e, m Mod 3 + 1)
                    Dim key = Math.Min(a, b) & "-" & Math.Max(a, b)
                    sides(key) = If(sides.ContainsKey(key), sides(key), 0) + 1
                Next
            Next
            ' 12 sides on the boundary, each of the other 21 shared by two elements.
            Assert.Equal(12, sides.Values.Where(Function(c) c = 1).Count())
            Assert.Equal(21, sides.Values.Where(Function(c) c = 2).Count())
            Assert.Equal(33, sides.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GeneratesPointsInShiftedRows()
        Dim s As String = "プログラム名,Contour" & vbCrLf & "データ種別,1" & vbCrLf & "測量" & vbCrLf & "節点数,15" & vbCrLf & "節点データ" & vbCrLf
        ' Rows 8 apart, every other row shifted by 1.5, numbered from the far end.
        For k = 14 To 0 Step -1
            s &= "0," & 3 * (k Mod 5) + 1.5 * ((k \ 5) Mod 2) & "," & 8 * (k \ 5) & "," & k & vbCrLf
        Next
        Using t As New TestUtil()
            Generate(t, s)
            ' The whole field is covered: 2 x 15 points - 11 on the boundary - 2.
            Assert.Equal(17, Nelem)
        End Using
    End Sub

    <Fact>
    Public Sub CrossCheckSFindsOnlyCrossingsInsideBothSegments()
        Dim kc As Integer
        EpsL = 0.000001
        EpsL2 = EpsL * EpsL
        CrossCheckS(kc, 0, 0, 2, 2, 0, 2, 2, 0)
        Assert.Equal(1, kc)
        CrossCheckS(kc, 0, 1, 2, 1, 1, 0, 1, 2)
        Assert.Equal(1, kc)
        ' Touching at an end of the second segment, and beyond the end of the first.
        CrossCheckS(kc, 0, 0, 2, 2, 1, 1, 2, 0)
        Assert.Equal(0, kc)
        CrossCheckS(kc, 0, 0, 1, 1, 0, 4, 4, 0)
        Assert.Equal(0, kc)
        CrossCheckS(kc, 0, 0, 2, 0, 0, 1, 2, 1)
        Assert.Equal(0, kc)
    End Sub

    <Fact>
    Public Sub SideCheckPairsOnlySidesInOppositeOrder()
        Dim kc As Integer
        Nelem = 3
        ReDim NNelem(3, 3)
        Dim nodes = {1, 2, 3, 3, 2, 4, 1, 2, 5}
        For k = 0 To 8
            NNelem(k \ 3 + 1, k Mod 3 + 1) = nodes(k)
        Next
        Dim kside(3, 3) As Integer
        SideCheck(kc, kside)
        Assert.Equal(1, kc)
        ' Element 2 holds side 2-3 as 3-2 and pairs with element 1; element 3 holds side 1-2 in
        ' the same order as element 1 and stays open.
        Assert.Equal(-1, kside(1, 2))
        Assert.Equal(-1, kside(2, 1))
        Assert.Equal(0, kside(1, 1))
        Assert.Equal(0, kside(3, 1))
    End Sub
End Class
