''' <summary>
''' Edits the title, the data kind, the nodes and the elements; 確定 applies them all at once.
''' The last row of each grid is the new row and holds no data.
''' </summary>
Public Class ContDat1
    ''' <summary>
    ''' Load copies the shared 1-based arrays into the grids, with the row number in column 0 and
    ''' the three values in columns 1 to 3, so each grid row k-1 holds item k.
    ''' </summary>
    Private Sub ContDat1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim k As Integer

        TextBox1.Text = Title
        If KindData = 0 Then
            RadioButton1.Checked = True
            ' Element rows are loaded only for data with elements; for point-only data the element
            ' grid keeps just its new row.
            For k = 1 To Nelem
                DataGridView2.Rows.Add(k, NNelem(k, 1), NNelem(k, 2), NNelem(k, 3))
            Next k
        Else
            RadioButton2.Checked = True
        End If
        For k = 1 To Npoint
            DataGridView1.Rows.Add(k, X(k), Y(k), Z(k))
        Next k
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The element grid can be edited only while data with elements is chosen, which matches
        ' what 確定 reads from it.
        DataGridView2.Enabled = RadioButton1.Checked
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       確定
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim k, m, np, ne As Integer
        Dim v As Object

        ' The new row at the bottom is not counted; with three nodes typed the grid has 4 rows, so
        ' np = 3.
        np = DataGridView1.Rows.Count - 1
        ne = 0
        ' For point-only data, ne stays 0, so the element grid is neither checked nor read, and
        ' NNelem is sized to (0, 3).
        If RadioButton1.Checked Then ne = DataGridView2.Rows.Count - 1
        For k = 1 To np
            For m = 1 To 3
                ' Column 0 holds only the row number and is never checked or read. Columns 1 to 3
                ' must all be numeric.
                If Not IsNumeric(DataGridView1.Rows(k - 1).Cells(m).Value) Then
                    MsgBox(Str(k) & "行目の節点データが数値ではありません！", MsgBoxStyle.OkOnly, "データエラー")
                    Exit Sub
                End If
            Next m
        Next k
        For k = 1 To ne
            For m = 1 To 3
                v = DataGridView2.Rows(k - 1).Cells(m).Value
                ' Node numbers are checked against np, the new node count. With np = 4, the values
                ' 0, 5 and 2.5 are refused. Every check ends before any shared value is written,
                ' so a refusal leaves the data and KdataChange as they were.
                If Not IsNumeric(v) OrElse CDbl(v) < 1 OrElse CDbl(v) > np OrElse CDbl(v) <> Int(CDbl(v)) Then
                    MsgBox(Str(k) & "行目の要素の節点番号は 1～" & Str(np) & " の整数にしてください！", MsgBoxStyle.OkOnly, "データエラー")
                    Exit Sub
                End If
            Next m
        Next k
        '
        Title = TextBox1.Text
        If RadioButton1.Checked Then
            KindData = 0
        Else
            KindData = 1
        End If
        Npoint = np
        Nelem = ne
        ' ReDim without Preserve discards the old arrays. Index 0 stays unused, so each array is
        ' exactly one longer than its count.
        ReDim X(np)
        ReDim Y(np)
        ReDim Z(np)
        ReDim NNelem(ne, 3)
        For k = 1 To np
            X(k) = CSng(DataGridView1.Rows(k - 1).Cells(1).Value)
            Y(k) = CSng(DataGridView1.Rows(k - 1).Cells(2).Value)
            Z(k) = CSng(DataGridView1.Rows(k - 1).Cells(3).Value)
        Next k
        For k = 1 To ne
            For m = 1 To 3
                NNelem(k, m) = CInt(DataGridView2.Rows(k - 1).Cells(m).Value)
            Next m
        Next k
        ' This marks the data as changed and unsaved; a read or a save in ContDat6 clears it
        ' again.
        KdataChange = 1
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
