''' <summary>
''' Deletes elements (KindDel = 0) or points (KindDel = 1) by number; the rest keep their order
''' and are numbered from 1.
''' </summary>
Public Class ContDel1
    ''' <summary>
    ''' CountShow sets the title and count from KindDel. It runs at load and after every deletion,
    ''' so the label follows the data.
    ''' </summary>
    Private Sub CountShow()
        If KindDel = 0 Then
            Me.Text = "要素の削除"
            Label1.Text = "要素数：" & Str(Nelem)
        Else
            Me.Text = "節点の削除"
            Label1.Text = "節点数：" & Str(Npoint)
        End If
    End Sub

    Private Sub ContDel1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CountShow()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       削除
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim k, m, n, j As Integer
        Dim r() As String

        ' Trim makes a box holding only spaces count as empty.
        If Trim(TextBox1.Text) = "" Then
            MsgBox("削除する番号が入力されていません！", MsgBoxStyle.OkOnly, "データエラー")
            Exit Sub
        End If
        If KindDel = 0 Then
            n = Nelem
        Else
            n = Npoint
        End If
        ' ReDim clears the flags, so each click starts with nothing marked. Kdel(1..n) marks the
        ' numbers to delete.
        ReDim Kdel(n)
        Ndel = 0
        ' Entries are split on commas only; an entry with spaces, as in "5, 2", still passes
        ' IsNumeric.
        r = TextBox1.Text.Split(",")
        For j = 0 To r.Length - 1
            ' Any bad entry ends the click before a single item is moved, so the shared arrays and
            ' counts stay as they were.
            If Not IsNumeric(r(j)) OrElse CDbl(r(j)) < 1 OrElse CDbl(r(j)) > n Then
                MsgBox(Trim(r(j)) & " は 1～" & Str(n) & " の番号ではありません！", MsgBoxStyle.OkOnly, "データエラー")
                Exit Sub
            End If
            ' CInt rounds the value, so with n = 8 the entry "8.4" passes the range check and
            ' deletes item 8.
            k = CInt(r(j))
            ' A repeated number is flagged and counted once, so "2,2" deletes a single item.
            If Kdel(k) = 0 Then
                Kdel(k) = 1
                Ndel = Ndel + 1
            End If
        Next j
        '
        j = 0
        ' Survivors are compacted in place. Since j never exceeds k, no source is overwritten
        ' before it is read. For example, deleting 2 and 5 from 8 moves 3→2, 4→3, 6→4, 7→5 and
        ' 8→6.
        For k = 1 To n
            If Kdel(k) = 0 Then
                j = j + 1
                If KindDel = 0 Then
                    For m = 1 To 3
                        NNelem(j, m) = NNelem(k, m)
                    Next m
                Else
                    X(j) = X(k)
                    Y(j) = Y(k)
                    Z(j) = Z(k)
                End If
            End If
        Next k
        ' Only the count shrinks; entries past the new count stay in the arrays unused.
        If KindDel = 0 Then
            Nelem = n - Ndel
        Else
            Npoint = n - Ndel
        End If
        KdataChange = 1
        CountShow()
        TextBox1.Text = ""
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
