''' <summary>
''' Generates triangular elements over point-only data; the data then has elements and nodes.
''' </summary>
Public Class ContDat3
    Private Sub ContDat3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "節点数：" & Str(Npoint)
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button1_Click       生成
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ElemGene()
        KindData = 0
        KdataChange = 1
        Label2.Text = "生成した要素数：" & Str(Nelem)
        ' The data is no longer point-only, so generation is not repeated.
        Button1.Enabled = False
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
