<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: the menu's items, the forms' buttons, and answers to the
''' message boxes that they open.
''' </summary>
Public Class TestUtil
    Implements IDisposable

    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "ContourTest" & Guid.NewGuid().ToString("N"))
    Public Menu As ContMenu

    Public Const ElemData As String = "プログラム名,Contour" & vbCrLf & "データ種別, 0" & vbCrLf & "要素テスト" & vbCrLf &
        "節点数, 4" & vbCrLf & "要素数, 2" & vbCrLf & "要素データ" & vbCrLf & " 1, 1, 2, 3" & vbCrLf & " 2, 1, 3, 4" & vbCrLf &
        "節点データ" & vbCrLf & " 1, 0, 0, 0" & vbCrLf & " 2, 10, 0, 10" & vbCrLf & " 3, 10, 10, 20" & vbCrLf & " 4, 0, 10, 10" & vbCrLf
    Public Const PointData As String = "プログラム名,Contour" & vbCrLf & "データ種別, 1" & vbCrLf & "点テスト" & vbCrLf &
        "節点数, 3" & vbCrLf & "節点データ" & vbCrLf & " 1, 1.5, 2, 3" & vbCrLf & " 2, 4, 5, 6" & vbCrLf & " 3, 7, 8, -9" & vbCrLf

    ''' <summary>
    ''' A data file of n x n nodes spaced 10 apart with Z = x + 2y, row by row, and two
    ''' counter-clockwise elements a cell (kind 0), or the nodes only (kind 1).
    ''' </summary>
    Public Shared Function GridData(ByVal n As Integer, ByVal kind As Integer) As String
        Dim s As String = "プログラム名,Contour" & vbCrLf & "データ種別," & kind & vbCrLf & "格子" & vbCrLf & "節点数," & n * n & vbCrLf
        Dim i, j, k As Integer
        If kind = 0 Then
            s &= "要素数," & 2 * (n - 1) * (n - 1) & vbCrLf & "要素データ" & vbCrLf
            For j = 0 To n - 2
                For i = 1 To n - 1
                    k = j * n + i
                    s &= "0," & k & "," & k + 1 & "," & k + n + 1 & vbCrLf & "0," & k & "," & k + n + 1 & "," & k + n & vbCrLf
                Next
            Next
        End If
        s &= "節点データ" & vbCrLf
        For j = 0 To n - 1
            For i = 0 To n - 1
                s &= "0," & 10 * i & "," & 10 * j & "," & 10 * i + 20 * j & vbCrLf
            Next
        Next
        Return s
    End Function

    Public Sub New()
        Directory.CreateDirectory(Dir)
        KdataChange = 0
        Fm = ""
        UFileA = New String(6) {}
        Menu = New ContMenu()
        Menu.Show()
        ' The recent-file list and Contour.tmp go into the test's own folder.
        DirOpen = Dir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
        Directory.Delete(Dir, True)
    End Sub

    Public Shared Sub CloseForms()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
    End Sub

    Public Function WriteFile(ByVal name As String, ByVal text As String) As String
        Dim f As String = Path.Combine(Dir, name)
        File.WriteAllText(f, text)
        Return f
    End Function

    Public Shared Function Find(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Runs act, answering every message box it opens; returns the boxes' titles.
    ''' </summary>
    Public Shared Function Answer(ByVal result As DialogResult, ByVal act As Action) As List(Of String)
        Dim titles As New List(Of String)
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If f.Modal AndAlso f.DialogResult = DialogResult.None Then
                                       titles.Add(f.Text)
                                       f.DialogResult = result
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        t.Stop()
        t.Dispose()
        Return titles
    End Function

    ''' <summary>
    ''' Raises the control's own mouse event (OnMouseDown, OnMouseMove, OnMouseUp) with the left
    ''' button at pixel (px, py).
    ''' </summary>
    Public Shared Sub Mouse(ByVal c As Control, ByVal name As String, ByVal px As Single, ByVal py As Single)
        Dim m = GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, CInt(px), CInt(py), 0)})
    End Sub

    ''' <summary>
    ''' データ → ファイル読み込み with the file name typed in, then 実行.
    ''' </summary>
    Public Function Read(ByVal fname As String) As List(Of String)
        Menu.MenuFile0.PerformClick()
        Dim F As ContDat6 = Find(Of ContDat6)()
        F.TextBox1.Text = fname
        Return Answer(DialogResult.OK, Sub() F.Button2.PerformClick())
    End Function

    ''' <summary>
    ''' データ → ファイルへ保存 with the file name and the header typed in, then 実行.
    ''' </summary>
    Public Function Save(ByVal fname As String, ByVal header As String) As List(Of String)
        Menu.MenuFile2.PerformClick()
        Dim F As ContDat6 = Find(Of ContDat6)()
        F.TextBox1.Text = fname
        F.TextBox2.Text = header
        Return Answer(DialogResult.OK, Sub() F.Button2.PerformClick())
    End Function
End Class
