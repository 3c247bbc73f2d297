' Holds the state shared across the contour program and the routines that work on it: reading and
' writing node and triangle data as comma-separated text, generating a triangle mesh from
' scattered nodes, fitting coordinates to a drawing frame, and selecting nodes or elements with a
' dragged rectangle. Mesh generation runs ElemGene, then StdLenSet (tolerances from the data
' extent), then StdElemSet (a first counter-clockwise triangle), then alternates ElemAdd and
' SideCheck. These last two share a per-side flag array until no side is left open. DrawScale must
' run before XYCalc2 and MouseCalc2, which use XYscale and Cfix to convert between world and pixel
' coordinates in opposite directions. Option values, the Fm line and the recent-file list persist
' in small files under DirOpen.
Option Strict Off
Option Explicit On

Module ContCom
    '***************************************************
    '  Contour.exe用 ： 共通モジュール
    '***************************************************

    Public DirOpen As String
    ''' <summary>
    ''' Single line saved to and restored from Contour.tmp under DirOpen by TmpFileOut and
    ''' TmpFileIn.
    ''' </summary>
    Public Fm As String
    ''' <summary>
    ''' Vertical-to-horizontal dots-per-inch ratio set by DrawScale; below 1 the y scale is
    ''' compensated, otherwise the x scale is, in both coordinate conversions.
    ''' </summary>
    Public Cfix As Single
    Public CYfigure As Single
    ''' <summary>
    ''' Length tolerance, one millionth of the larger data extent, set in StdLenSet; EpsL2 is its
    ''' square, compared against products of lengths in CrossCheckS.
    ''' </summary>
    Public EpsL As Single
    Public EpsL2 As Single
    Public InOut As Integer
    Public Kcolorfill As Integer
    ''' <summary>
    ''' Persisted as the first line of ContMenu.tmp; Kscreen is the second.
    ''' </summary>
    Public KdataBackup As Integer
    Public KdataChange As Integer
    ''' <summary>
    ''' KE1 and KE2 are the first and last index marked for display by Elem2DPrep: elements when
    ''' KindData is 0, nodes otherwise.
    ''' </summary>
    Public KE1 As Integer
    Public KE2 As Integer
    Public KfileOK As Integer
    ''' <summary>
    ''' 0 means element data (triangles in NNelem over the nodes); any other value means nodes only.
    ''' It decides the file layout and whether KdrawElem is indexed by element or by node.
    ''' </summary>
    Public KindData As Integer
    Public KindDel As Integer
    Public Kindex As Integer
    Public KnewUFileA As Integer
    Public KnumDisp As Integer
    Public KnumSb As Integer
    Public KnumSize As Integer
    Public Kprinter As Integer
    Public Kscreen As Integer
    Public Ksfx As Integer
    Public Ksfy As Integer
    Public NameX As String
    Public NameY As String
    Public Ndel As Integer
    ''' <summary>
    ''' Element and node counts; node and element arrays are used from index 1, with index 0 left
    ''' unused.
    ''' </summary>
    Public Nelem As Integer
    Public Npoint As Integer
    Public MeshX As Integer
    Public MeshY As Integer
    Public MeshZ As Integer
    ''' <summary>
    ''' Search radius for new triangle corners, five times the longest side of the first triangle,
    ''' set in StdElemSet.
    ''' </summary>
    Public SlenMax As Single
    Public Title As String
    ''' <summary>
    ''' Slot 0 receives a newly used file name; slots 1 to 6 hold the recent list, newest first.
    ''' </summary>
    Public UFileA(6) As String
    Public ArrText As New ArrayList
    ''' <summary>
    ''' World extents of the data; XaxisMin and YaxisMin are the origins for the pixel conversions
    ''' in XYCalc2 and MouseCalc2.
    ''' </summary>
    Public XaxisMax As Single
    Public XaxisMin As Single
    ''' <summary>
    ''' Polygon corners in pixels for PaintExe, read from index 1 up to the corner count, so at most
    ''' five.
    ''' </summary>
    Public Xdraw(5) As Single
    Public XdMax As Single
    Public XdMin As Single
    Public XlenStd As Single
    ''' <summary>
    ''' Xlower and Yupper are the pixel positions of the drawing frame's left and top edges, used as
    ''' origin in the conversions.
    ''' </summary>
    Public Xlower As Single
    Public Xupper As Single
    ''' <summary>
    ''' Pixels per world unit, chosen by DrawScale so both extents fit the frame.
    ''' </summary>
    Public XYscale As Single
    Public YaxisMax As Single
    Public YaxisMin As Single
    Public Ydraw(5) As Single
    Public YdMax As Single
    Public YdMin As Single
    Public Ylower As Single
    Public Yupper As Single
    Public ZdMax As Single
    Public ZdMin As Single
    Public ZdispMax As Single
    Public ZdispMin As Single
    Public Cr As String  'コメント変数
    ''' <summary>
    ''' Display flag per element (KindData 0) or per node, above 0 meaning shown; the rectangle
    ''' searches overwrite it with their selection.
    ''' </summary>
    Public KdrawElem() As Integer   '要素表示フラグ配列変数
    Public Kdel() As Integer   '削除節点フラグ配列変数
    ''' <summary>
    ''' NNelem(k, 1..3) are the node numbers of triangle k, counter-clockwise when built by
    ''' ElemGene; side s runs from corner s to the next corner, side 3 wrapping back to corner 1.
    ''' </summary>
    Public NNelem(,) As Integer   '要素配列変数
    Public X() As Single   '節点Ｘ座標配列変数
    ''' <summary>
    ''' Index 1 and 2 hold the two corners of a dragged rectangle, in pixels until MouseCalc2 turns
    ''' them into world coordinates in place.
    ''' </summary>
    Public Xmouse() As Single   '入力座標Ｘ配列変数
    Public Y() As Single   '節点Ｙ座標配列変数
    Public Ymouse() As Single   '入力座標Ｙ配列変数
    Public Z() As Single   '節点Ｚ値配列変数

    ''' <summary>
    ''' Gives twice the signed triangle area (the 2D cross product), positive when the three points
    ''' run counter-clockwise with y pointing up. Example: (0,0), (1,0), (0,1) gives 1. Callers use
    ''' only the sign, to tell on which side of the line through the first two points the third
    ''' lies.
    ''' </summary>
    Public Sub AreaCalc(ByRef area As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal xb As Single, ByVal yb As Single)
        '***********************************
        'Ｘ，Ｙ座標より三角形の面積を求める
        '***********************************

        area = x1 * y2 - y1 * x2 + x2 * yb - y2 * xb + xb * y1 - yb * x1

    End Sub

    ''' <summary>
    ''' Bounding box of the displayed items numbered k1 to k2: with KindData 0 these are elements
    ''' and each of their corner nodes counts; otherwise they are node numbers. The first displayed
    ''' item seeds all four values, so if none is displayed the ByRef outputs keep whatever the
    ''' caller passed in.
    ''' </summary>
    Public Sub AxisCheck2D(ByRef k1 As Integer, ByRef k2 As Integer, ByRef xmin As Single, ByRef xmax As Single, ByRef ymin As Single, ByRef ymax As Single)
        '*********************************
        '２次元用表示要素の座標最大・最小値
        '*********************************
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer

        n = 0
        If KindData = 0 Then    '要素データのとき
            For m = k1 To k2
                If KdrawElem(m) > 0 Then '表示のとき
                    For l = 1 To 3
                        k = NNelem(m, l)
                        If n = 0 Then  '最初のとき
                            n = 1
                            xmin = X(k)
                            xmax = xmin
                            ymin = Y(k)
                            ymax = ymin
                        Else
                            ' Once seeded, xmin <= xmax holds, so a value below xmin cannot also
                            ' exceed xmax and the ElseIf loses nothing.
                            If X(k) < xmin Then
                                xmin = X(k)
                            ElseIf X(k) > xmax Then
                                xmax = X(k)
                            End If
                            If Y(k) < ymin Then
                                ymin = Y(k)
                            ElseIf Y(k) > ymax Then
                                ymax = Y(k)
                            End If
                        End If
                    Next
                End If
            Next
        Else
            For k = k1 To k2
                If KdrawElem(k) > 0 Then '表示のとき
                    If n = 0 Then  '最初のとき
                        n = 1
                        xmin = X(k)
                        xmax = xmin
                        ymin = Y(k)
                        ymax = ymin
                    Else
                        If X(k) < xmin Then
                            xmin = X(k)
                        ElseIf X(k) > xmax Then
                            xmax = X(k)
                        End If
                        If Y(k) < ymin Then
                            ymin = Y(k)
                        ElseIf Y(k) > ymax Then
                            ymax = Y(k)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Decides whether the triangle formed by edge k1-k2 and candidate node kb would overlap the
    ''' existing mesh: kc becomes 1 as soon as either new side kb-k1 or kb-k2 crosses the inside of
    ''' an element side. Elements are checked from 1 to Nelem and the search stops at the first
    ''' crossing.
    ''' </summary>
    Public Sub CrossCheck(ByRef kc As Integer, ByVal kelem1 As Integer, ByVal k1 As Integer, ByVal k2 As Integer, ByVal kb As Integer, ByVal epsL As Single)
        '*************************************************
        '要素生成時の既存要素辺との交点チェック（辺position法）
        '  kc  > 交点あり
        '*************************************************
        Dim j As Integer
        Dim n1 As Integer
        Dim kside As Integer
        Dim kseg As Integer
        Dim kelem As Integer = 0
        Dim m1 As Integer
        Dim m2 As Integer
        Dim area As Single
        Dim xa1 As Single
        Dim ya1 As Single
        Dim xa2 As Single
        Dim ya2 As Single
        Dim xb As Single
        Dim yb As Single
        Dim xc As Single
        Dim yc As Single
        Dim nn(3) As Integer
        Dim xx(3) As Single
        Dim yy(3) As Single

        xb = X(kb)
        yb = Y(kb)
        '
        kc = 0
        For kelem = 1 To Nelem
            '
            For n1 = 1 To 3
                nn(n1) = NNelem(kelem, n1)
                xx(n1) = X(nn(n1))
                yy(n1) = Y(nn(n1))
            Next n1
            '
            j = 0
            ' An element is tested only when at least one of its corners lies strictly left of k1
            ' to k2, the side where ElemAdd's candidate lies; elements wholly on the other side or
            ' on the line are skipped.
            For n1 = 1 To 3
                Call AreaCalc(area, X(k1), Y(k1), X(k2), Y(k2), xx(n1), yy(n1))
                If area > 0 Then
                    j = 1
                    Exit For
                End If
            Next n1
            If j > 0 Then
                For kside = 1 To 2
                    If kside = 1 Then
                        kseg = k1
                    Else
                        kseg = k2
                    End If
                    '
                    For n1 = 1 To 3
                        '
                        Select Case n1
                            Case 1
                                m1 = 1
                                m2 = 2
                            Case 2
                                m1 = 2
                                m2 = 3
                            Case 3
                                m1 = 3
                                m2 = 1
                        End Select
                        ' Element sides that end at kseg are skipped, since a new side meeting
                        ' them at that shared node is not a crossing.
                        If Not kseg = nn(m1) And Not kseg = nn(m2) Then

                            xa2 = X(kseg)
                            ya2 = Y(kseg)
                            xa1 = xx(m1)
                            ya1 = yy(m1)
                            xc = xx(m2)
                            yc = yy(m2)
                            ' Arguments are the new side from kb to kseg, then the element side
                            ' from corner m1 to corner m2.
                            Call CrossCheckS(kc, xb, yb, xa2, ya2, xa1, ya1, xc, yc)
                            If kc > 0 Then Exit For
                        End If
                    Next n1
                    If kc > 0 Then Exit For
                Next kside
            End If
            If kc > 0 Then Exit For
        Next kelem

    End Sub

    ''' <summary>
    ''' Tests whether segment (xb,yb)-(xc,yc) crosses segment (x1,y1)-(x2,y2) inside both: each is
    ''' written as a line a*x + b*y = c and the crossing point comes from Cramer's rule. Parallel or
    ''' collinear segments give w = 0 and never count, leaving kc at 0.
    ''' </summary>
    Public Sub CrossCheckS(ByRef kc As Integer, ByVal xb As Single, ByVal yb As Single, ByVal xc As Single, ByVal yc As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        '*************************************************
        '要素生成時の既存要素辺との交点チェック（線分法）
        '  kc  > 交点あり
        '*************************************************
        Dim a As Single
        Dim b As Single
        Dim c As Single
        Dim d As Single
        Dim e As Single
        Dim f As Single
        Dim xp As Single
        Dim yp As Single
        Dim k As Integer
        Dim w As Single

        kc = 0
        a = yc - yb
        b = -(xc - xb)
        c = a * xb + b * yb
        d = y2 - y1
        e = -(x2 - x1)
        f = d * x1 + e * y1
        w = a * e - b * d
        If w <> 0 Then
            xp = (c * e - f * b) / w
            yp = (f * a - c * d) / w
            ' A crossing within EpsL on both axes of either end of the second segment is a shared
            ' or near-shared corner and is not counted.
            Call PointCheck2(k, x1, y1, x2, y2, xp, yp)
            If k = 0 Then
                ' Example: for segment (0,0)-(2,0) a crossing at (1,0) gives 1*(-1) + 0 = -1,
                ' inside; a crossing at (3,0) gives 3*1 = 3, outside.
                a = (xp - xb) * (xp - xc)
                w = (yp - yb) * (yp - yc)
                ' The sum of the x and y products must be below -EpsL2, so the crossing must lie
                ' strictly inside both segments, whatever their direction.
                If a + w < -EpsL2 Then
                    a = (xp - x1) * (xp - x2)
                    w = (yp - y1) * (yp - y2)
                    If a + w < -EpsL2 Then kc = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the layout written by DfileOutU: identity line, data kind, title, node count, element
    ''' count only for element data, then a heading line and one row per element, and a heading and
    ''' one row per node. The first column of each data row is its own number and is ignored, so
    ''' rows are taken in file order.
    ''' </summary>
    Public Sub DfileInputU(ByVal fxx As String)
        '**************************
        'UTF-8データファイルの読み込み（Ver.0.01）
        '**************************
        Dim k As Integer
        Dim m As Integer
        Dim r() As String

        Dim reader As New System.IO.StreamReader(fxx)
        '************************************
        'データファイル名のチェック
        '************************************
        r = reader.ReadLine.Split(",")
        ' The first field must be the literal label and the second the program name; either
        ' mismatch shows a message and returns before any global is changed.
        If Not r(0) = "プログラム名" Then
            MsgBox("本ソフトのUTF-8データファイルとは違います！", MsgBoxStyle.OkOnly, "データエラー")
            reader.Close()
            Exit Sub
        End If
        If Not r(1) = "Contour" Then
            MsgBox("データファイルが違います！", MsgBoxStyle.OkOnly, "データエラー")
            reader.Close()
            Exit Sub
        End If
        '
        '*****************
        'データ種別の読み込み
        '*****************
        r = reader.ReadLine.Split(",")
        ' The value sits in column 1; Str$ wrote positive numbers with a leading space, which CInt
        ' and CSng accept.
        KindData = CInt(r(1))
        '
        '*****************
        'タイトルの読み込み
        '*****************
        Title = reader.ReadLine
        '
        '*****************
        '節点数の読み込み
        '*****************
        r = reader.ReadLine.Split(",")
        Npoint = CInt(r(1))
        If KindData = 0 Then
            r = reader.ReadLine.Split(",")
            Nelem = CInt(r(1))
            ReDim NNelem(Nelem, 3)
        Else
            Nelem = 0
        End If
        ' ReDim clears earlier contents, so the previous node data is dropped before the rows are
        ' read; index k holds node k.
        ReDim X(Npoint)
        ReDim Y(Npoint)
        ReDim Z(Npoint)
        '
        '********************
        '要素、節点データの読み込み
        '********************
        If KindData = 0 Then  '要素データのとき
            reader.ReadLine()    '見出し行読み捨て
            For k = 1 To Nelem
                r = reader.ReadLine.Split(",")
                For m = 1 To 3
                    NNelem(k, m) = CInt(r(m))
                Next m
            Next k
        End If
        '
        reader.ReadLine()    '見出し行読み捨て
        For k = 1 To Npoint
            r = reader.ReadLine.Split(",")    ' 区切り文字で分割、split()の引数はString型で" "、' '、"", ":" ,",", "t", "<>"等で分割可能
            X(k) = CSng(r(1))
            Y(k) = CSng(r(2))
            Z(k) = CSng(r(3))
        Next k
        reader.Close()
        '
    End Sub

    ''' <summary>
    ''' Writes the data in the layout DfileInputU expects: header rows as label and value, then
    ''' comma-separated rows. Str$ always uses a period as decimal mark and puts a space before
    ''' positive numbers, so element 1 with nodes 4, 5, 6 comes out as " 1,    4,    5,    6". A
    ''' message confirms the save afterwards.
    ''' </summary>
    Public Sub DfileOutU(ByVal fxx As String)
        '**************************
        'UTF-8データファイルの書き込み（Ver.0.01）　書式：ヘッダー部 id,パラメータ　要素データのみ CSV型式（カンマ区切り）
        '**************************

        Dim s As String
        Dim m As Integer
        Dim k As Integer

        Dim writer As New System.IO.StreamWriter(fxx)
        s = "プログラム名,Contour"    'ファイルの識別データ
        writer.WriteLine(s)
        '
        '*****************
        'データ種別の書き込み
        '*****************
        s = "データ種別," & Str$(KindData)
        writer.WriteLine(s)

        '
        '*****************
        'タイトルの書き込み
        '*****************
        writer.WriteLine(Title)
        '
        '*****************
        '節点数の書き込み
        '*****************
        s = "節点数," & Str$(Npoint)
        writer.WriteLine(s)
        '
        '********************
        '要素、節点データの書き込み
        '********************
        If KindData = 0 Then  '要素データのとき
            s = "要素数," & Str$(Nelem)
            writer.WriteLine(s)
            writer.WriteLine("要素データ (要素番号､3節点番号)")
            For k = 1 To Nelem
                s = Str$(k)
                For m = 1 To 3
                    s = s & ",   " & Str$(NNelem(k, m))
                Next m
                writer.WriteLine(s)
            Next k
        End If
        writer.WriteLine("節点データ（節点番号、Ｘ座標、Ｙ座標、Ｚ値）")
        For k = 1 To Npoint
            s = Str$(k) & ",   " & Str$(X(k)) & ",   " & Str$(Y(k))
            s = s & ",   " & Str$(Z(k))
            writer.WriteLine(s)
        Next k
        writer.Close()
        s = "データをファイルへ保存しました。"
        MsgBox(s, MsgBoxStyle.OkOnly, "ファイル保存完了")
    End Sub

    ''' <summary>
    ''' Draws the rectangle spanned by the two dragged corners in pixels, so it needs Xmouse and
    ''' Ymouse before MouseCalc2 converts them. Corners are sorted so width and height are never
    ''' negative: (50,30) and (10,80) give x 10, y 30, width 40, height 50.
    ''' </summary>
    Public Sub DrawFocusRect(ByRef gr As System.Drawing.Graphics)
        '*******************************
        '４角画像のフォーカス枠（破線）の描画
        '*******************************
        Dim rect As Rectangle
        Dim Pt1 As Point
        Dim pt2 As Point
        '
        If Xmouse(1) <= Xmouse(2) Then
            Pt1.X = CInt(Xmouse(1))
            pt2.X = CInt(Xmouse(2))
        Else
            Pt1.X = CInt(Xmouse(2))
            pt2.X = CInt(Xmouse(1))
        End If
        If Ymouse(1) <= Ymouse(2) Then
            Pt1.Y = CInt(Ymouse(1))
            pt2.Y = CInt(Ymouse(2))
        Else
            Pt1.Y = CInt(Ymouse(2))
            pt2.Y = CInt(Ymouse(1))
        End If
        rect.X = Pt1.X
        rect.Y = Pt1.Y
        rect.Width = pt2.X - Pt1.X
        rect.Height = pt2.Y - Pt1.Y
        gr.DrawRectangle(Pens.DarkGray, rect)

    End Sub

    ''' <summary>
    ''' Chooses XYscale so both the x range and the y range fit the xlen by ylen frame, and records
    ''' Cfix from the vertical and horizontal dpi. The axis is compensated (y when Cfix &lt; 1, x
    ''' otherwise) so XYCalc2 draws a world unit the same physical length both ways. Example with
    ''' Cfix 1: a 400 by 300 frame and ranges 100 by 50 give xscale 4 and yscale 6; the smaller, 4,
    ''' wins, so x fills 400 pixels and y uses 200.
    ''' </summary>
    Public Sub DrawScale(ByVal dpixb As Single, ByVal dpiyb As Single, ByVal xlen As Single, ByVal ylen As Single, ByVal xmin As Single, ByVal xmax As Single, ByVal ymin As Single, ByVal ymax As Single)
        '********************************************
        'Ｘ，Ｙスケール（スケール単位TWIPS=1440分の１インチ）
        '  xlen,ylen   > Ｘ，Ｙ方向現寸座標のﾋﾟｸｾﾙ寸法
        '  xmin,xmax   > Ｘ方向最小・最大座標
        '  ymin,ymax   > Ｙ方向最小・最大座標
        '  Xscale      < Ｘ軸のスケール
        '  Yscale      < Ｙ軸のスケール
        '  Cfix        < 縦横比の固定指定（0<C<1)
        '********************************************
        Dim dx As Single
        Dim dy As Single
        Dim xscale As Single
        Dim yscale As Single

        Cfix = dpiyb / dpixb            ' C < 1 > Ｙ を縮小
        dx = xmax - xmin
        dy = ymax - ymin

        '***************
        '分母が0のとき
        '***************
        If Cfix < 1 Then
            If dx <> 0 Then xscale = xlen / dx
            If dy <> 0 Then yscale = ylen / dy / Cfix
        Else
            If dx <> 0 Then xscale = Cfix * xlen / dx
            If dy <> 0 Then yscale = ylen / dy
        End If
        '
        If dx = 0 Then
            XYscale = yscale
        ElseIf dy = 0 Then
            XYscale = xscale
        ElseIf yscale < xscale Then
            XYscale = yscale
        Else
            XYscale = xscale
        End If
    End Sub

    ''' <summary>
    ''' Marks every element (KindData 0) or every node as displayed, sizing KdrawElem to match,
    ''' resets the number display settings, and sets XaxisMin and YaxisMin from the displayed items;
    ''' the maxima found are discarded.
    ''' </summary>
    Public Sub Elem2DPrep()
        '*******************************************
        '２次元の要素条件準備
        '*******************************************
        Dim k As Integer
        Dim xmax As Single
        Dim ymax As Single

        ' This first ReDim is replaced in point mode, where flags are indexed by node.
        ReDim KdrawElem(Nelem)
        KE1 = 1
        If KindData = 0 Then
            KE2 = Nelem
        Else
            KE2 = Npoint
            ReDim KdrawElem(Npoint)
        End If
        KnumDisp = 0
        KnumSize = 8
        For k = KE1 To KE2 ' 表示要素数
            KdrawElem(k) = 1
        Next k
        KnumDisp = 0
        Call AxisCheck2D(1, KE2, XaxisMin, xmax, YaxisMin, ymax)        '２次元用表示要素の座標最大・最小値

    End Sub

    ''' <summary>
    ''' One growth step of the mesh: takes the newest element that still has an open side (kside 0),
    ''' picks one open side, and looks for the node that forms a new counter-clockwise triangle
    ''' across it. kh is 1 when an element is appended; when no node qualifies the side is set to -1
    ''' so later steps skip it, so each call either grows the mesh or closes a side.
    ''' </summary>
    Public Sub ElemAdd(ByRef kh As Integer, ByRef kside(,) As Integer)
        '************************************
        '要素生成（辺数と辺距離による生成法）
        '  kh     > 生成（kh>0)
        '  kside  <> 辺フラグ配列
        '************************************
        Dim kc As Integer
        Dim j As Integer
        Dim num1 As Integer
        Dim kelem As Integer
        Dim ks As Integer
        Dim ks2 As Integer
        Dim k1 As Integer
        Dim k2 As Integer
        Dim area As Single
        Dim slen2 As Single
        Dim slen As Single
        Dim slenmin As Single
        Dim s As Integer
        Dim s1 As Single
        Dim s2 As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim xb As Single
        Dim yb As Single
        Dim nside(3) As Integer
        Dim nodeelem(3) As Integer
        Dim node(3) As Integer
        '
        kh = 0
        '
        '***********************
        '非項目要素の要素辺を選定
        '***********************
        j = 0
        ' Scanning from the last element backward makes growth continue from the most recent
        ' triangle with open sides; j counts its open sides and ks2 is that element.
        For kelem = Nelem To 1 Step -1
            For ks = 3 To 1 Step -1
                If kside(kelem, ks) = 0 Then    '項目でない辺のとき
                    j = j + 1
                    ks2 = kelem
                    nside(j) = ks
                End If
            Next ks
            If j > 0 Then Exit For
        Next kelem
        '
        '*************
        '要素辺が無のとき
        '*************
        If j = 0 Then
            Exit Sub
        End If
        '
        If j = 1 Then   '要素辺が１辺のとき
            ks = nside(1)
        Else    '要素辺が２辺のとき
            k1 = NNelem(ks2, nside(1))
            k2 = nside(1) + 1
            If k2 > 3 Then k2 = 1
            k2 = NNelem(ks2, k2)
            slen = Math.Sqrt((X(k1) - X(k2)) ^ 2 + (Y(k1) - Y(k2)) ^ 2)
            k1 = NNelem(ks2, nside(2))
            k2 = nside(2) + 1
            If k2 > 3 Then k2 = 1
            k2 = NNelem(ks2, k2)
            slen2 = Math.Sqrt((X(k1) - X(k2)) ^ 2 + (Y(k1) - Y(k2)) ^ 2)
            If slen >= slen2 Then
                ks = nside(1)
            Else
                ks = nside(2)
            End If
        End If
        '
        Select Case ks
            Case 1
                k1 = 1
                k2 = 2
            Case 2
                k1 = 2
                k2 = 3
            Case 3
                k1 = 3
                k2 = 1
        End Select
        ' The side's nodes are taken in reverse so the new triangle shares it in the opposite
        ' direction, which keeps it counter-clockwise and lets SideCheck match the pair later.
        node(1) = NNelem(ks2, k2)
        node(2) = NNelem(ks2, k1)
        xb = X(node(1))
        yb = Y(node(1))
        x2 = X(node(2))
        y2 = Y(node(2))
        s = 0
        For num1 = 1 To Npoint
            If Not num1 = node(1) And Not num1 = node(2) Then
                x1 = X(num1)
                y1 = Y(num1)
                s1 = Math.Sqrt((xb - x1) ^ 2 + (yb - y1) ^ 2)    'ｂ１（節点nodeb--num1)
                s2 = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)    'ｂ３（節点nodec--num1)
                ' A candidate must lie within SlenMax of both side ends, strictly left of node(1)
                ' to node(2) (away from the existing element), and must not make either new side
                ' cross an existing one.
                If s1 < SlenMax And s2 < SlenMax Then
                    Call AreaCalc(area, xb, yb, x2, y2, x1, y1)
                    If area > 0 Then
                        Call CrossCheck(kc, ks2, node(1), node(2), num1, EpsL)
                        If kc = 0 Then '交点なしのとき
                            ' Among candidates, the smallest sum of distances to both ends wins, s
                            ' = 0 meaning none yet. Example with ends (0,0) and (2,0): (1,1)
                            ' scores about 2.83 and beats (1,3) at about 6.32.
                            slen = s1 + s2
                            If s = 0 Or slen < slenmin Then
                                s = num1
                                slenmin = slen
                            End If
                        End If
                    End If
                End If
            End If
        Next num1
        '
        If s > 0 Then
            kh = 1
            ' NNelem was sized to 2 * Npoint by ElemGene, whose loop ends once Nelem reaches that
            ' size; the new element's sides in kside are still 0 from that ReDim, so they start
            ' open.
            Nelem = Nelem + 1
            NNelem(Nelem, 1) = node(1)
            NNelem(Nelem, 2) = node(2)
            NNelem(Nelem, 3) = s
        Else
            kside(ks2, ks) = -1   '未検討のとき
        End If
        '
    End Sub

    ''' <summary>
    ''' Builds a triangle mesh over all nodes from scratch: sizes NNelem and the per-side flags for
    ''' up to 2 * Npoint elements, sets tolerances and the first triangle, then repeats ElemAdd and
    ''' SideCheck. The loop ends when a SideCheck pass finds no open side or the element array is
    ''' full; because each ElemAdd either adds an element or closes a side, it cannot run forever.
    ''' </summary>
    Public Sub ElemGene()
        '****************************
        '３角形要素の自動作成
        '****************************
        Dim kc As Integer
        Dim knum As Integer
        Dim kh As Integer
        Dim kside(,) As Integer
        '
        knum = 2 * Npoint
        ReDim NNelem(knum, 3)  ' 2*Npoint ＞ 要素数
        ' kside(e, s) is 0 while side s of element e is open and -1 once it is shared with a
        ' neighbour or no triangle could be built on it; ReDim starts every side at 0.
        ReDim kside(knum, 3)

        ' Order matters: StdLenSet sets EpsL used by StdElemSet's collinearity test, and
        ' StdElemSet sets Nelem to 1 and SlenMax before ElemAdd runs.
        Call StdLenSet()            '２次元用基本長さ等の設定
        Call StdElemSet()           '基本要素の生成

        '***************************
        '２節点による要素辺の要素生成
        '***************************
        Do
            Call ElemAdd(kh, kside)    '要素生成（辺数と辺距離による生成法）'*******************************************
            Call SideCheck(kc, kside)    '要素辺のチェック'*******************************************
        Loop Until kc = 0 Or Nelem = knum
        '
    End Sub

    ''' <summary>
    ''' Narrows the displayed elements to those whose three nodes all lie inside the
    ''' world-coordinate rectangle in Xmouse and Ymouse, returning the lowest and highest selected
    ''' element numbers in k1 and k2. Hidden elements stay hidden; if nothing is inside, the flags
    ''' are restored from the copy taken on entry.
    ''' </summary>
    Public Sub ElemSearch2(ByRef k1 As Integer, ByRef k2 As Integer)
        '*************************************
        '２次元要素内のポインタ探索 (線上内)（要素位置決め⇒Pointer.cls）
        '  k1 , k2    < 要素ポインタ（表示，反転)
        '  Xupper, Ylower < ポインタ座標
        '*************************************
        Dim kmin As Integer
        Dim kmax As Integer
        Dim kelem As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        Dim d1 As Single
        Dim d2 As Single
        Dim kbuff(Nelem) As Integer
        '
        n3 = 0
        For kelem = 1 To Nelem
            kbuff(kelem) = KdrawElem(kelem)
            If KdrawElem(kelem) > 0 Then '表示のとき
                For n1 = 1 To 3
                    n2 = NNelem(kelem, n1)
                    ' The test expects Xmouse(1) <= x <= Xmouse(2) and Ymouse(2) <= y <=
                    ' Ymouse(1), that is, corner 1 at the top left of the screen drag once
                    ' MouseCalc2 has flipped y.
                    d1 = X(n2) - Xmouse(1)
                    d2 = X(n2) - Xmouse(2)
                    If d1 >= 0 And d2 <= 0 Then
                        d1 = Y(n2) - Ymouse(2)
                        d2 = Y(n2) - Ymouse(1)
                        If d1 >= 0 And d2 <= 0 Then
                            ' Reaching corner 3 means all three passed; any failing corner hides
                            ' the element and ends its loop early.
                            If n1 = 3 Then
                                KdrawElem(kelem) = 1
                                If n3 = 0 Then
                                    n3 = 1
                                    kmin = kelem
                                    kmax = kelem
                                ElseIf kelem < kmin Then
                                    kmin = kelem
                                ElseIf kelem > kmax Then
                                    kmax = kelem
                                End If
                            End If
                        Else
                            KdrawElem(kelem) = 0
                            Exit For
                        End If
                    Else
                        KdrawElem(kelem) = 0
                        Exit For
                    End If
                Next n1
            End If
        Next kelem
        ' kmin and kmax start at 0 and element numbers start at 1, so k1 = 0 means nothing was
        ' found.
        k1 = kmin
        k2 = kmax
        '
        If k1 = 0 Then    'ポインタが無いとき
            For kelem = 1 To Nelem
                KdrawElem(kelem) = kbuff(kelem)
            Next kelem
        End If
    End Sub

    ''' <summary>
    ''' Same selection for point data: each displayed node inside the rectangle stays shown, others
    ''' are hidden, and k1 and k2 give the lowest and highest node numbers selected, or 0 with the
    ''' flags restored when none is inside.
    ''' </summary>
    Public Sub ElemSearch2P(ByRef k1 As Integer, ByRef k2 As Integer)
        '*********************************
        '２次元要素内のポインタ探索 (内部下位優先)（節点位置決め⇒Pointer.cls）
        '  k1 , k2    < 要素ポインタ（表示，反転)
        '  Xupper, Ylower < ポインタ座標
        '*************************************
        Dim k3 As Integer
        Dim k As Integer
        Dim kmin As Integer
        Dim kmax As Integer
        Dim d1 As Single
        Dim d2 As Single
        Dim kbuff(Npoint) As Integer
        '
        k3 = 0
        For k = 1 To Npoint
            kbuff(k) = KdrawElem(k)
            If KdrawElem(k) > 0 Then '表示のとき
                d1 = X(k) - Xmouse(1)
                d2 = X(k) - Xmouse(2)
                If d1 >= 0 And d2 <= 0 Then
                    d1 = Y(k) - Ymouse(2)
                    d2 = Y(k) - Ymouse(1)
                    If d1 >= 0 And d2 <= 0 Then
                        KdrawElem(k) = 1
                        If k3 = 0 Then
                            k3 = 1
                            kmin = k
                            kmax = k
                        ElseIf k < kmin Then
                            kmin = k
                        ElseIf k > kmax Then
                            kmax = k
                        End If
                    Else
                        KdrawElem(k) = 0
                    End If
                Else
                    KdrawElem(k) = 0
                End If
            End If
        Next k
        k1 = kmin
        k2 = kmax
        '
        If k1 = 0 Then    'ポインタが無いとき
            For k = 1 To Npoint
                KdrawElem(k) = kbuff(k)
            Next k
        End If
    End Sub

    ''' <summary>
    ''' InStrRev finds the last dot, which counts only after the last folder separator, so
    ''' "a.b.csv" gives "a.b" and a dot in a folder name is kept.
    ''' </summary>
    Public Sub FileName(ByVal fxx As String, ByRef fxb As String)
        '********************
        '拡張子を落としたファイル名
        '********************
        Dim l As Integer

        ' With no dot, InStrRev gives 0, which never exceeds a separator position, so the name
        ' comes back unchanged.
        l = InStrRev(fxx, ".")
        If l > InStrRev(fxx, "\") And l > InStrRev(fxx, "/") Then
            fxb = Left(fxx, l - 1)
        Else
            fxb = fxx
        End If

    End Sub

    ''' <summary>
    ''' Converts both dragged corners from pixels to world coordinates in place, the exact inverse
    ''' of XYCalc2; screen y grows downward, so y is measured down from Yupper. Example with Cfix 1,
    ''' XYscale 4, Xlower 10 and XaxisMin 0: pixel x 50 becomes 10. A second call would convert
    ''' values already in world units.
    ''' </summary>
    Public Sub MouseCalc2()
        '******************************************
        'マウス座標のポインタ座標への変換（座標判断方式）
        '******************************************
        Dim i As Integer
        Dim xb As Single
        Dim yb As Single

        For i = 1 To 2
            xb = Xmouse(i)
            yb = Ymouse(i)
            If Cfix < 1 Then
                Xmouse(i) = (xb - Xlower) / XYscale + XaxisMin
                Ymouse(i) = (Yupper - yb) / XYscale / Cfix + YaxisMin
            Else
                Xmouse(i) = Cfix * (xb - Xlower) / XYscale + XaxisMin
                Ymouse(i) = (Yupper - yb) / XYscale + YaxisMin
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Sets ic to 1 when the pair (i1, i2) equals (j1, j2) in either order, as for an undirected
    ''' edge: 3,7 against 7,3 gives 1, while 3,7 against 3,8 gives 0.
    ''' </summary>
    Public Sub NumCheck(ByRef ic As Integer, ByRef i1 As Integer, ByRef i2 As Integer, ByRef j1 As Integer, ByRef j2 As Integer)
        '***********************************
        '重複する２変数の値チェック
        '***********************************

        ic = 0
        If i1 = j1 Then
            If i2 = j2 Then ic = 1
        ElseIf i1 = j2 Then
            If i2 = j1 Then ic = 1
        End If

    End Sub

    ''' <summary>
    ''' Loads the two options from ContMenu.tmp in the order OptFileOut writes them. Val turns a
    ''' line that does not start with a number into 0; a missing or unreadable file is ignored and
    ''' the values keep their current settings.
    ''' </summary>
    Public Sub OptFileIn()
        '***********************
        '共通データファイルの読み込み
        '***********************
        Dim fx As String = DirOpen & "\ContMenu.tmp"
        '
        Try
            Dim reader As New System.IO.StreamReader(fx)
            KdataBackup = Val(reader.ReadLine()) 'データバックアップ指定(0=しない)
            Kscreen = Val(reader.ReadLine())     '画面サイズフラグ(1=おおきい方)
            reader.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites ContMenu.tmp with the two options, one per line; the order must stay in step with
    ''' OptFileIn.
    ''' </summary>
    Public Sub OptFileOut()
        '***********************
        '共通データファイルの書き込み
        '***********************
        Dim fx As String = DirOpen & "\ContMenu.tmp"
        Dim writer As New System.IO.StreamWriter(fx)
        writer.WriteLine(KdataBackup)
        writer.WriteLine(Kscreen)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Fills the polygon whose ncount corners are Xdraw(1..ncount) and Ydraw(1..ncount) with
    ''' colorx, and outlines it in black when kind &gt; 0.
    ''' </summary>
    Public Sub PaintExe(ByRef gr As System.Drawing.Graphics, ByVal ncount As Integer, ByVal colorx As System.Drawing.Color, ByVal kind As Integer)
        '********************************
        '三角要素の塗りつぶし等の作画
        '  Xdraw , Ydraw  > 作画座標
        '  gr             > グラフィックオブジェクト
        '********************************
        Dim k As Integer
        Dim pt(ncount - 1) As Point
        Dim b As New SolidBrush(colorx)

        For k = 1 To ncount
            ' CInt rounds exact halves to even, so the added 0.001 pushes them upward: 2.5 becomes
            ' 3 rather than 2.
            pt(k - 1).X = CInt(Xdraw(k) + 0.001)
            pt(k - 1).Y = CInt(Ydraw(k) + 0.001)
        Next k
        gr.FillPolygon(b, pt)
        b.Dispose()
        If kind > 0 Then
            gr.DrawPolygon(Pens.Black, pt)      '線描画
        End If
    End Sub

    ''' <summary>
    ''' Sets icheck to 1 when (xb, yb) is within EpsL of (x1, y1) or of (x2, y2) on both axes; the
    ''' zone is a square of side 2 * EpsL around each end, not a circle.
    ''' </summary>
    Public Sub PointCheck2(ByRef icheck As Integer, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal xb As Single, ByVal yb As Single)
        '*************************************
        '２節間のポインタ選定（円とポインタ値の比較）
        '（点連続生成⇒ElemInput、辺位置決め等）
        '  icheck   < 1 / 0 = OK / NO
        '*************************************
        Dim xs As Single
        Dim ys As Single

        icheck = 0
        xs = Math.Abs(xb - x1)
        ys = Math.Abs(yb - y1)
        If xs < EpsL And ys < EpsL Then
            icheck = 1
        Else
            xs = Math.Abs(xb - x2)
            ys = Math.Abs(yb - y2)
            If xs < EpsL And ys < EpsL Then
                icheck = 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes each open side that another element shares in the opposite direction, marking it -1
    ''' in both elements. kc is 1 if any side was still open when the pass reached it, even if
    ''' matched in this pass, so ElemGene stops only after a pass finding none open.
    ''' </summary>
    Public Sub SideCheck(ByRef kc As Integer, ByRef kside(,) As Integer)
        '*********************
        '要素辺の二重線チェック（辺分割するとき）
        '*********************
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim ks As Integer
        Dim ks2 As Integer
        Dim k1(4) As Integer
        Dim k2(4) As Integer
        '
        kc = 0
        For ks = 1 To Nelem
            For j = 1 To 3
                k1(j) = NNelem(ks, j)
            Next j
            ' Repeating corner 1 at index 4 lets side 3 be read as corner 3 to corner 1 without a
            ' wrap test.
            k1(4) = k1(1)
            For j = 1 To 3
                k = 0
                If kside(ks, j) = 0 Then    '項目なしのとき
                    kc = 1
                    For ks2 = 1 To Nelem
                        If Not ks2 = ks Then
                            For m = 1 To 3
                                k2(m) = NNelem(ks2, m)
                            Next m
                            k2(4) = k2(1)
                            For m = 1 To 3
                                ' A match needs the same two nodes in reverse order, as two
                                ' counter-clockwise neighbours share a side. Example: side 1 a to
                                ' b of (a, b, c) matches side 1 of (b, a, d).
                                If k1(j) = k2(m + 1) And k1(j + 1) = k2(m) Then
                                    k = 1
                                    kside(ks, j) = -1
                                    kside(ks2, m) = -1
                                    Exit For
                                End If
                            Next m
                            If k > 0 Then Exit For
                        End If
                    Next ks2
                End If
            Next j
        Next ks
        '
    End Sub

    ''' <summary>
    ''' Builds the first element from three nodes: the leftmost node (smallest X, ties to smallest
    ''' Y), its nearest neighbour, and the next nearest node not on the line through those two. The
    ''' triangle is stored counter-clockwise as element 1, and SlenMax is set to five times its
    ''' longest side.
    ''' </summary>
    Public Sub StdElemSet()
        '***************************
        '基本要素のセット（point最小より）
        '***************************
        Dim j As Integer
        Dim k As Integer
        Dim kj As Integer
        Dim n1 As Integer
        Dim kb As Integer
        Dim s As Single
        Dim sd As Single
        Dim sbuffb As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim x3 As Single
        Dim y3 As Single
        Dim xb As Single
        Dim yb As Single
        Dim slen As Single
        Dim area As Single
        Dim nodeelem(2) As Integer
        '
        For n1 = 1 To Npoint
            kb = 0
            ' Node 1 seeds the search; x1 and y1 track the best node so far.
            If n1 = 1 Then    '最初のとき
                kb = 1
            Else
                If X(n1) = x1 Then  'Ｘ座標が両者同じ
                    If Y(n1) < y1 Then kb = 1   'Ｙ座標小
                ElseIf X(n1) < x1 Then    'Ｘ座標が小
                    kb = 1
                End If
            End If
            If kb > 0 Then
                nodeelem(0) = n1      'Ｘ，Ｙ座標最小の節点を抽出
                x1 = X(n1)
                y1 = Y(n1)
            End If
        Next n1
        '
        '***************
        '座標最小節点と最短距離の２点を抽出
        '***************
        For j = 1 To 2
            For n1 = 1 To Npoint
                k = 0
                For kj = 0 To j - 1
                    If n1 = nodeelem(kj) Then   '既選択のとき
                        k = 1
                    End If
                Next kj
                '
                If k = 0 Then     '未選択のとき
                    kb = 0
                    xb = X(n1) - x1
                    yb = Y(n1) - y1
                    s = xb * xb + yb * yb   '2乗距離
                    ' Node numbers start at 1, so nodeelem(j) = 0 means no choice yet for this
                    ' slot; this also keeps the first round's distance in sbuffb from limiting the
                    ' second round.
                    If nodeelem(j) = 0 Then
                        kb = 1
                    ElseIf s < sbuffb Then
                        kb = 1
                    End If
                    If kb > 0 Then
                        '***************
                        '２番目の要素生成時、整列辺の中点が既存節点と重なるときは除外する
                        '***************
                        If j = 2 Then
                            ' For the third node, sd divided by the length is its perpendicular
                            ' distance to the line through the first two; under EpsL it counts as
                            ' collinear and is skipped. Example: nodes (0,0) and (1,0) put (3,0)
                            ' at distance 0, rejected, and (0,2) at distance 2.
                            xb = Y(nodeelem(1)) - Y(nodeelem(0))
                            yb = X(nodeelem(1)) - X(nodeelem(0))
                            slen = -xb * x1 + yb * y1
                            sd = xb * X(n1) - yb * Y(n1) + slen
                            xb = xb * xb + yb * yb  '2乗距離
                            xb = Math.Sqrt(xb)
                            yb = Math.Abs(sd / xb)
                            If yb < EpsL Then
                                k = 1
                            End If
                        End If
                        If k = 0 Then
                            nodeelem(j) = n1
                            sbuffb = s
                        End If
                    End If
                End If
            Next n1
        Next j
        '
        x1 = X(nodeelem(0))
        y1 = Y(nodeelem(0))
        x2 = X(nodeelem(1))
        y2 = Y(nodeelem(1))
        x3 = X(nodeelem(2))
        y3 = Y(nodeelem(2))
        ' AreaCalc of nodes 1, 2, 0 has the same sign as nodes 0, 1, 2; a negative value means
        ' clockwise, so nodes 1 and 2 are swapped.
        Call AreaCalc(area, x2, y2, x3, y3, x1, y1)
        If area < 0 Then
            j = nodeelem(1)
            nodeelem(1) = nodeelem(2)
            nodeelem(2) = j
        End If
        '
        '**********************
        '最初の基本３角形要素の生成
        '**********************
        For j = 1 To 3
            NNelem(1, j) = nodeelem(j - 1)
        Next j
        '
        Nelem = 1
        '
        xb = (x1 - x2) ^ 2 + (y1 - y2) ^ 2        '2乗距離
        slen = (x1 - x3) ^ 2 + (y1 - y3) ^ 2
        If slen > xb Then xb = slen
        slen = (x2 - x3) ^ 2 + (y2 - y3) ^ 2
        If slen > xb Then xb = slen
        ' Example: sides 1, 1 and about 1.41 give SlenMax about 7.07.
        SlenMax = 5 * Math.Sqrt(xb)
    End Sub

    ''' <summary>
    ''' Marks all items displayed through Elem2DPrep, takes the full x and y extents of items 1 to
    ''' Npoint (node numbers when KindData is not 0), and derives EpsL as one millionth of the
    ''' larger extent. Example: extents 200 by 50 give EpsL 0.0002 and EpsL2 0.00000004.
    ''' </summary>
    Public Sub StdLenSet()
        '********************
        '２次元用基本長さ等の設定
        '********************
        Call Elem2DPrep()

        Dim xx As Single
        Dim yy As Single

        Call AxisCheck2D(1, Npoint, XaxisMin, XaxisMax, YaxisMin, YaxisMax)        '２次元用表示要素の座標最大・最小値

        xx = XaxisMax - XaxisMin
        yy = YaxisMax - YaxisMin

        If yy > xx Then xx = yy
        EpsL = 0.000001 * xx
        EpsL2 = EpsL * EpsL
    End Sub

    ''' <summary>
    ''' Reads one line into Fm from Contour.tmp; if the file cannot be read, Fm keeps its value.
    ''' </summary>
    Public Sub TmpFileIn()
        '***********************
        'Contourが処理する一時データファイルの読み込み
        '***********************
        Dim fx As String = DirOpen & "\Contour.tmp"
        '
        Try
            Dim reader As New System.IO.StreamReader(fx)
            Fm = reader.ReadLine()     '表形式フラグ
            reader.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Replaces Contour.tmp with Fm as its only line.
    ''' </summary>
    Public Sub TmpFileOut()
        '***********************
        'Contourが処理する一時データファイルの書き込み
        '***********************
        Dim fx As String = DirOpen & "\Contour.tmp"
        Dim writer As New System.IO.StreamWriter(fx)
        writer.WriteLine(Fm)
        '
        writer.Close()
    End Sub

    ''' <summary>
    ''' UFileA(0) holds the new name, and slots 1..6 hold the list, newest first. A match in slots
    ''' 1..6 is removed by the shift; otherwise slot 6 drops off. Example: A, B, C plus C gives C,
    ''' A, B.
    ''' </summary>
    Public Sub UFileAddA()
        '***********************
        'ユーザー定義ファイルの登録（再使用対応）「「既記録ソフトのとき」
        '***********************
        Dim k As Integer
        Dim j As Integer
        Dim kj As Integer

        kj = 0
        For k = 1 To 6
            If UFileA(k) = UFileA(0) Then
                ' Copying downward from k-1 moves each entry one slot later before it is
                ' overwritten and ends with the new name in slot 1; slot 0 keeps it as well.
                For j = k - 1 To 0 Step -1
                    UFileA(j + 1) = UFileA(j)
                Next j
                kj = 1
                Exit For
            End If
        Next k
        '
        If kj = 0 Then
            For k = 5 To 0 Step -1
                UFileA(k + 1) = UFileA(k)
            Next k
        End If

        ' The list is saved at once, so the file mirrors slots 1 to 6 after every addition.
        Call UseFileAOut()

    End Sub

    ''' <summary>
    ''' Fills slots from 1 upward from ContUFileA.tmp, one name per line; slots past the last line
    ''' keep their values. A seventh line would go past the array, and the empty Catch then ends
    ''' reading with six kept; a missing file leaves the list as it is.
    ''' </summary>
    Public Sub UseFileAIn()
        '***********************
        'ユーザー定義ファイル名の読み込み
        '***********************
        Dim path As String = DirOpen & "\ContUFileA.tmp"

        Try
            Dim k As Integer
            Dim reader As New System.IO.StreamReader(path)
            k = 0
            Do Until reader.Peek = -1
                k = k + 1
                UFileA(k) = reader.ReadLine
            Loop
            reader.Close()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Writes slots 1 to 6 up to the first empty one; VB compares Nothing equal to an empty string,
    ''' so an unset slot also ends the list.
    ''' </summary>
    Public Sub UseFileAOut()
        '***********************
        'ユーザー定義ファイル名の書き込み
        '***********************
        Dim path As String = DirOpen & "\ContUFileA.tmp"
        Dim k As Integer
        Dim writer As New System.IO.StreamWriter(path)
        '
        For k = 1 To 6
            If UFileA(k) = "" Then Exit For
            writer.WriteLine(UFileA(k))
        Next k

        writer.Close()
    End Sub

    ''' <summary>
    ''' Converts a world point to a pixel position in place, measured from the frame's left edge
    ''' Xlower and, with y flipped, down from its top Yupper. Example with Cfix 1, XYscale 4,
    ''' XaxisMin 0 and Xlower 10: x 10 becomes pixel 50.
    ''' </summary>
    Public Sub XYCalc2(ByRef xb As Single, ByRef yb As Single)
        '******************************************
        '座標値のマウス座標への変換（２次元用）（４角形描画用）
        '  xb,yb            > ポインタ座標
        '  XYscale          > Ｘ，Ｙスケール
        '  XaxisMin, YaxisMin > Ｘ軸最小座標
        '  Ylower , Yupper  > 枠Ｙ位置の小，大
        '******************************************
        Dim xa As Single
        Dim ya As Single

        xa = xb - XaxisMin
        ya = yb - YaxisMin
        If Cfix < 1 Then
            xb = xa * XYscale + Xlower
            yb = Yupper - ya * XYscale * Cfix
        Else
            xb = xa * XYscale / Cfix + Xlower
            yb = Yupper - ya * XYscale
        End If

    End Sub

End Module
