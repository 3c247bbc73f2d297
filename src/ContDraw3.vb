Public Class ContDraw3
    ''' <summary>
    ''' Target of every screen redraw; it is disposed and recreated at the picture box size on each
    ''' full redraw, and the drag and wheel handlers repaint a scaled, shifted copy of it.
    ''' </summary>
    Private PicImage As Bitmap
    ''' <summary>
    ''' Set to 1 only at the end of the Load handler; ResizeEnd redraws only after that, so it never
    ''' touches PicImage before the first bitmap exists.
    ''' </summary>
    Private InitFlag As Integer
    ''' <summary>
    ''' Defaults to 11 in Load; DrawExecute replaces it with the TextBox1 value when that value is a
    ''' positive integer, and every layout offset for axis names is scaled by ISizeName / 11.
    ''' </summary>
    Private ISizeName As Integer '<座標軸名称文字サイズ>
    ''' <summary>
    ''' Defaults to 9 in Load; set from TextBox2 in the same way, and tick-label offsets are scaled
    ''' by ISizeNum / 9.
    ''' </summary>
    Private ISizeNum As Integer '<目盛数値文字サイズ>
    ''' <summary>
    ''' AxisDraw draws the dotted grid only when this is above zero; Load sets it to 1 in line mode
    ''' and 0 in fill mode, and the radio buttons change it for the next redraw.
    ''' </summary>
    Private Kgrad As Integer
    ''' <summary>
    ''' Zoom factor used only when repainting PicImage on screen; each full redraw resets it to 1
    ''' and each wheel step multiplies it by 1.1 or 0.9.
    ''' </summary>
    Private DrawRatio As Single
    ''' <summary>
    ''' Right edge of the plot frame in drawing units.
    ''' </summary>
    Private XGend As Single
    ''' <summary>
    ''' Left edge of the plot frame; XYCalc and OutlineDraw map the axis minimum onto it.
    ''' </summary>
    Private XGstart As Single
    ''' <summary>
    ''' Top edge of the plot frame; it is smaller than YGstart because screen y grows downward.
    ''' </summary>
    Private YGend As Single
    ''' <summary>
    ''' Bottom edge of the plot frame; the y axis minimum maps here and larger values go upward.
    ''' </summary>
    Private YGstart As Single
    ''' <summary>
    ''' Pointer position where the current left-button drag started.
    ''' </summary>
    Private Xm0 As Single
    Private Ym0 As Single
    ''' <summary>
    ''' Last drag position that was accepted by the move threshold; MouseUp adds its distance from
    ''' the start into the pan offset.
    ''' </summary>
    Private Xm1 As Single
    Private Ym1 As Single
    ''' <summary>
    ''' Accumulated pan offset of the displayed bitmap; the drag adds to it, the wheel recomputes
    ''' it, and each full redraw resets it to zero.
    ''' </summary>
    Private Xmove As Single
    Private Ymove As Single
    '
    '*****<サブルーチン(前処理)>*****
    '
    Private KdrawElem() As Integer
    '
    '*****<サブルーチン(要素分割)>*****
    '
    Private Knum(3) As Integer '<表示すべき要素の3節点番号記憶配列>…(FormLoad全系)
    ''' <summary>
    ''' Side numbers of the element that the current level crosses, held in entries 1 to 3; side k
    ''' runs from node k to node k+1, and side 3 runs from node 3 back to node 1.
    ''' </summary>
    Private Ksnum(3) As Integer '<1辺の両端節点番号記憶配列>
    ''' <summary>
    ''' Copy of Ksnum for the previous crossing level, kept so the band between two levels can be
    ''' built from both cuts.
    ''' </summary>
    Private Ksnumb(2) As Integer 'Ksnumの記憶配列…(ElemDraw)
    ''' <summary>
    ''' Colour index from 0 to 511 for each level, computed in IsoDraw as CInt(511 * k / MeshZ) and
    ''' turned into a colour by ColorSet.
    ''' </summary>
    Private Kstd() As Integer '<等値線(等値面)の線(面)番号記憶配列>(MeshZ,FormLoad,ElemDraw) 
    ''' <summary>
    ''' Drawing-unit x positions of the current element's nodes 1 to 3, produced by XYCalc from
    ''' Xdumy.
    ''' </summary>
    Private Xbuf(3) As Single 'トリアングルの3節点のX座標点記憶配列(XYCalc,ElemDraw,TriAngle)
    ''' <summary>
    ''' The element's node x values copied from ContCom.X before mapping to drawing units.
    ''' </summary>
    Private Xdumy(3) As Single 'Xbufの記憶配列
    ''' <summary>
    ''' Drawing-unit x of each point where the current level meets a side, in the same order as
    ''' Ksnum.
    ''' </summary>
    Private Xside(3) As Single '要素1辺上の点のX座標描画座標記憶配列
    ''' <summary>
    ''' Previous level's crossing x positions, paired with Ksnumb.
    ''' </summary>
    Private Xsideb(2) As Single 'Xsideの記憶配列
    ''' <summary>
    ''' Drawing-unit y positions of nodes 1 to 3; the y axis is flipped by XYCalc.
    ''' </summary>
    Private Ybuf(3) As Single
    ''' <summary>
    ''' The element's node y values copied from ContCom.Y.
    ''' </summary>
    Private Ydumy(3) As Single
    ''' <summary>
    ''' Drawing-unit y of each current crossing point, paired with Xside.
    ''' </summary>
    Private Yside(3) As Single
    ''' <summary>
    ''' Previous level's crossing y positions, paired with Xsideb.
    ''' </summary>
    Private Ysideb(2) As Single
    ''' <summary>
    ''' The three node values from ContCom.Z that are compared against the levels.
    ''' </summary>
    Private Zdumy(3) As Single
    ''' <summary>
    ''' Level values from index 0 to MeshZ; IsoDraw sets entry 0 to ZdispMin and the last entry
    ''' exactly to ZdispMax.
    ''' </summary>
    Private Zstd() As Single '<等値線(等値面)の高さ座標記憶配列> 
    '
    '------------------------------------------------------------------------------------------------
    '*****<ルーチン名 DivSet>*****
    '
    '機能………<等値線(等値面)の描画範囲設定>
    '         :ContDraw3Form
    '入力………Kstart(高さの位置座標限界左記憶),Kend(高さの位置座標限界右記憶)
    '         :
    '         :Zstd(),Kstd()
    '出力………
    '備考………
    '
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub DivSet(ByRef kstart As Integer, ByRef kend As Integer, ByVal ndiv As Integer,
 ByVal zmax As Single, ByVal zmin As Single)
        '
        Dim k As Integer
        '
        '******<最大・最小が等値線(等値面)の外にあるとき>*****
        'ContDraw3Form
        '  -->MinMaxCheck
        If zmax < Zstd(0) Then
            ' The element lies wholly below the lowest level, so kstart = -1 tells IsoDraw to skip
            ' it; kend is left as it was.
            kstart = -1
            Exit Sub
        End If
        '  -->MinMaxCheck
        If zmin > Zstd(ndiv) Then
            ' The element lies wholly above the highest level and is skipped the same way.
            kstart = -1
            Exit Sub
        End If
        '******<restart>*****
        '
        If zmin < Zstd(0) Then
            ' When the element dips below the lowest level, the level scan starts at level 0.
            kstart = 0
        Else
            ' Find the first level strictly above zmin; kstart is the level just below it.
            ' Example: levels 0, 10, 20, 30 (ndiv = 3) and zmin = 12; the first k with 12 <
            ' Zstd(k) is 2, so kstart = 1.
            Dim kswitch As Integer = 0 'int version changed
            For k = 1 To ndiv
                If zmin < Zstd(k) Then
                    kstart = k - 1
                    kswitch = 1 'int version changed
                    Exit For
                End If
            Next k
            ' No level was above zmin; this can only happen when zmin equals the top level
            ' exactly, because larger values already returned.
            If kswitch = 0 Then 'int version changed
                kstart = ndiv
            End If
        End If
        ' kend is the highest level that does not exceed zmax. Example: with the same levels and
        ' zmax = 25, the downward scan stops at k = 2. The scan always hits, since zmax >= Zstd(0)
        ' was checked above.
        If zmax >= Zstd(ndiv) Then
            kend = ndiv
        Else
            For k = ndiv - 1 To 0 Step -1
                If zmax >= Zstd(k) Then
                    kend = k
                    Exit For
                End If
            Next k
        End If
        '
    End Sub
    '
    '*****<ルーチン名 ColorSet>*****
    '
    '機能………<色の設定>
    '入力………idivide(等値線(等値面)の線(面)番号)
    '出力………colorx(色)
    '備考………<色の順序>:青→水色→緑→黄色→赤
    '         :up   0→255     →127 
    '         :thre0→128     →255    →511
    '         :0..・・・255・・・1..128・・・255・・・1..128・・・255
    '
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub ColorSet(ByVal kdiv As Integer, ByRef colorx As Color)
        '
        '******<dimension>*****
        '
        Dim ncolor As Integer
        '
        '******<colorx set>*****
        'ContDraw3Form
        '  -->ElemDraw,ElemDraw
        Select Case Int(kdiv / 128)
            ' Int(kdiv / 128) splits the index range 0 to 511 into four bands of 128. Here red
            ' stays 255 and green falls from 255 to 1 as ncolor goes from 0 to 127.
            Case 3
                ncolor = kdiv - 384
                colorx = Color.FromArgb(255, 255 - 2 * ncolor, 0)
            ' Third band: green stays 255 and red rises from 0 to 254, giving green to yellow.
            ' Example: kdiv = 300 gives ncolor = 44 and the colour (88, 255, 0).
            Case 2
                ncolor = kdiv - 256
                colorx = Color.FromArgb(2 * ncolor, 255, 0)
            ' Second band: green rises from 93 to 252 (CInt of 93 + 1.25 * 127) while blue falls
            ' from 255 to 1.
            Case 1
                ncolor = kdiv - 128
                colorx = Color.FromArgb(0, CInt(93 + 1.25 * ncolor), 255 - 2 * ncolor)
            ' First band: blue rises from 127 to 254 and green from 0 to 95, so the lowest level
            ' is dark blue.
            Case 0
                colorx = Color.FromArgb(0, CInt(0.75 * kdiv), 127 + kdiv)
            ' An index below 0 or above 511 leaves colorx unchanged, so the caller keeps whatever
            ' colour it held before.
            Case Else
                Exit Select
        End Select
        '
    End Sub
    '
    '*****<ルーチン名 CP3Prep>*****
    '
    '機能………<CP3Treat用変数の配置>
    '入力………
    '出力………
    '備考………
    '
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub CP3Prep()
        '
        '******<dimension>*****
        '
        Dim k1, k2, kcount, i, j As Integer
        ' knumb is a permutation of the three crossing entries; knum2 and the side arrays are
        ' temporary copies for reordering.
        Dim knumb(3), knum2(3) As Integer
        Dim xside2(3) As Single
        Dim yside2(3) As Single
        '
        '******<linetry check>*****
        '
        kcount = 0
        ' With three crossings the level passes through a node, so two crossing points coincide;
        ' find that pair by exact coordinate equality. This works because ElemDraw snaps crossings
        ' at a node to the node's coordinates.
        For k1 = 1 To 2
            For k2 = k1 + 1 To 3
                If Xside(k1) = Xside(k2) And Yside(k1) = Yside(k2) Then
                    knumb(1) = k1
                    knumb(2) = k2
                    kcount = 1
                    Exit For
                End If
            Next k2
            If kcount > 0 Then Exit For
        Next k1
        '
        '******<setting>*****
        '
        For i = 1 To 3
            ' The remaining index is the crossing on the side opposite that node, and it goes
            ' last.
            If i <> knumb(1) And i <> knumb(2) Then
                knumb(3) = i
                Exit For
            End If
        Next i
        '******
        For j = 1 To 3
            ' Copy before permuting, because writing in place would overwrite entries that are
            ' still to be read.
            knum2(j) = Ksnum(j)
            xside2(j) = Xside(j)
            yside2(j) = Yside(j)
        Next j
        '******
        For j = 1 To 3
            ' Apply the permutation. Example: if entries 1 and 3 coincide, knumb = (1, 3, 2) and
            ' the new order is old 1, old 3, old 2.
            i = knumb(j)
            Ksnum(j) = knum2(i)
            Xside(j) = xside2(i)
            Yside(j) = yside2(i)
        Next j
        '
    End Sub 'CP3Prep
    '
    '*****<ルーチン名 CP3Treat>*****
    '
    '機能………<3分割の場合の処理>
    '入力………idiv(等値線(等値面)の線(面)番号)
    '         :colorx(色)
    '出力………
    '備考………<入力> : Zdumy(),Zstd(),Ksnum()
    '         : Xbuf(),Ybuf(),Xside(),Yside(),Knum(),Zdumy()
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub CP3Treat(ByRef gr As Graphics, ByVal idiv As Integer, ByVal colorx As Color,
 ByVal kind As Integer)
        '
        '******<dimension>*****
        '
        Dim kcheck, k, ks1, ks2, kc, kb, ksc As Integer
        ' Handles a level that passes through one node and crosses the opposite side; Ksnum(1) and
        ' Ksnum(2) are the coincident pair after CP3Prep, and Ksnum(3) is the opposite side.
        Dim pen1 As New Pen(colorx)
        '
        '******<draw of one line>*****
        '
        ks1 = Ksnum(1)
        ks2 = Ksnum(2)
        ' kc is the node shared by the two coincident sides, which is the node the level passes
        ' through.
        CrossNode(ks1, ks2, kc)
        ' kb is the first other node whose value is below the level, so it lies in the part of the
        ' element beneath this level.
        For k = 1 To 3
            If k = kc Then Continue For
            If Zdumy(k) < Zstd(idiv) Then
                kb = k
                Exit For
            End If
        Next k
        ' In fill mode with kind > 0, the three vertices (node kc, the opposite-side crossing and
        ' node kb) go through ContCom.Xdraw/Ydraw to ContCom.PaintExe, which receives the band
        ' below the level. Otherwise only the level line from the node to the opposite crossing is
        ' drawn.
        If kind > 0 And ContCom.Kcolorfill > 0 Then
            ContCom.Xdraw(1) = Xbuf(kc)
            ContCom.Xdraw(2) = Xside(3)
            ContCom.Xdraw(3) = Xbuf(kb)
            ContCom.Ydraw(1) = Ybuf(kc)
            ContCom.Ydraw(2) = Yside(3)
            ContCom.Ydraw(3) = Ybuf(kb)
            ContCom.PaintExe(gr, 3, colorx, 0)
        Else
            gr.DrawLine(pen1, Xbuf(kc), Ybuf(kc), Xside(3), Yside(3))
        End If
        ' ksc is the side joining kc and kb; one of the two coincident entries is that side.
        SideNumber(kc, kb, ksc)
        ' Drop the coincident entry that matches side ksc, either by shifting entries 2 and 3 down
        ' or by overwriting entry 2 with entry 3. This leaves two entries that describe the level
        ' line, so ElemDraw can treat the next level as the two-crossing case.
        If Ksnum(1) = ksc Then
            kcheck = 1
        Else
            kcheck = 2
        End If
        Select Case kcheck
            Case 1
                For k = 1 To 2
                    Ksnum(k) = Ksnum(k + 1)
                    Xside(k) = Xside(k + 1)
                    Yside(k) = Yside(k + 1)
                Next k
            Case 2
                Ksnum(2) = Ksnum(3)
                Xside(2) = Xside(3)
                Yside(2) = Yside(3)
        End Select
        ' Keep the two remaining entries in ascending side order, which the next level's
        ' comparison with Ksnumb expects.
        If Ksnum(1) > Ksnum(2) Then
            SideChange(1, 2)
        End If
        '
    End Sub 'CP3Treat
    '
    '*****<ルーチン名 CrossNode>*****
    '
    '機能………<線が通過する反対側の節点に対する三角形の節点番号を返す>
    '入力………ks1,ks2(要素辺の両端節点番号)
    '出力………kc(節点番号)
    '備考………
    '
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub CrossNode(ByVal ks1 As Integer, ByVal ks2 As Integer, ByRef kc As Integer)
        '
        '******<dimension>*****
        '
        Dim ksn As Integer = 0 'int version changed
        '
        '******<number serarch>*****
        '
        For k As Integer = 1 To 3 'int version changed
            ' Pick the one side number that is neither ks1 nor ks2.
            If k = ks1 Or k = ks2 Then Continue For
            ksn = k
            Exit For
        Next k
        '
        '******<node set>*****
        'ContDraw3Form
        '  -->DrawExecute
        Select Case ksn
            ' Map that third side to the node opposite it: side 1 (nodes 1 and 2) gives node 3,
            ' side 2 gives node 1 and side 3 gives node 2. That node is the one shared by sides
            ' ks1 and ks2.
            Case 1
                kc = 3
            Case 2
                kc = 1
            Case 3
                kc = 2
            Case Else
                Exit Select
        End Select
        '
    End Sub
    '
    '*****<ルーチン名 DrawExecute>*****
    '
    '機能………<描画実行>
    '         :FormLoad,Button3_Click,Button4_Click,PrintPage
    '入力………
    '         :PictureBox1,TextBox1,TextBox2
    '出力………
    '         :XGstart,XGend,YGstart,YGend,PictureBox1,Kgrad
    '備考………<入力部>:PictureBox1,TextBox1,TextBox2
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub DrawExecute(ByRef gr As Graphics)
        '
        '******<dimension>*****
        '
        Dim ix0, ix1, ix, iy As Single
        ' klenx and kleny are the axis spans in data units; ksrate is their ratio.
        Dim klenx, kleny, ksrate As Single
        Dim ncount As Integer
        '
        '******<set of variables>*****
        '
        Dim dpix As Single = gr.DpiX
        ' On screen, Cfix corrects for unequal horizontal and vertical resolution in the
        ' equal-scale layout; on a printer, 1 is used.
        Dim dpiy As Single = gr.DpiY
        If ContCom.Kprinter = 0 Then
            ContCom.Cfix = dpiy / dpix
        Else
            ContCom.Cfix = 1
        End If
        '******
        If CInt(Val(TextBox1.Text)) > 0 Then ISizeName = CInt(Val(TextBox1.Text)) Else TextBox1.Text = Str(ISizeName)
        If CInt(Val(TextBox2.Text)) > 0 Then ISizeNum = CInt(Val(TextBox2.Text)) Else TextBox2.Text = Str(ISizeNum)
        '
        '******<y-location of label name>*****
        'ContDraw3Form
        '  -->AxisXDraw,AxisYDraw
        If ContCom.MeshY > 0 Then
            ' ncount is the character width of the widest y tick label, used to reserve room for
            ' those labels on the left.
            FigureCalc(ContCom.YaxisMin, ContCom.YaxisMax, ContCom.Ksfy, ncount)
        Else
            ncount = 0
        End If
        ' Both factors are 1.0 at the default sizes 11 and 9, and they scale the margins with the
        ' chosen font sizes.
        ix0 = ISizeName / 11
        ix1 = ISizeNum / 9
        '
        '******<x,y-axis definition>*****
        'ContDraw3Form
        '  -->
        XGstart = 50 * ix0 + ContCom.CYfigure * 10 * ncount * ix1
        ' A larger axis-name font moves the bottom edge up by 60 units for each step of the
        ' factor; at size 11 the edge stays at Yupper.
        YGstart = ContCom.Yupper - 60 * (ix0 - 1.0)
        YGend = ContCom.Ylower
        klenx = ContCom.XaxisMax - ContCom.XaxisMin
        kleny = ContCom.YaxisMax - ContCom.YaxisMin
        ' XlenStd = -1 asks for equal data scale on both axes, so the width follows the height
        ' times the span ratio.
        If ContCom.XlenStd = -1 Then
            ksrate = klenx / kleny
            ' For ratios above 1.2 the height is reduced so the width ends up at 1.2 times the
            ' original height. Example: height 400, ratio 2 and Cfix 1 give height 240 and width
            ' 480.
            If ksrate > 1.2 Then
                ix1 = (YGstart - YGend) * 1.2 / ksrate
                YGend = YGstart - ix1
            End If
            XGend = XGstart + (YGstart - YGend) * ksrate / ContCom.Cfix
        Else
            '******<x-location of label name>*****
            'ContDraw3Form
            '  -->
            If ContCom.MeshX > 0 Then
                ' Otherwise the width fills the area up to Xupper, less a margin that grows with
                ' the x label width.
                FigureCalc(ContCom.XaxisMin, ContCom.XaxisMax, ContCom.Ksfx, ncount)
            Else
                ncount = 0
            End If
            XGend = ContCom.Xupper - 20 - 5 * ncount
            ' A positive XlenStd below 1 takes that fraction of the available width.
            If ContCom.XlenStd < 1 Then
                ix0 = XGend - XGstart
                XGend = XGstart + ContCom.XlenStd * ix0
            End If
        End If
        '******<scale of axis>*****
        'ContDraw3Form
        '  -->
        AxisScaleDraw(gr)
        ' The frame size is final only here, after the layout branches and the tick labels; the
        ' scale factors depend on it.
        ix0 = XGend - XGstart
        ix1 = YGstart - YGend
        'x-ycoordinate set
        ix = ix0 / klenx
        iy = ix1 / kleny
        'draw of outline
        OutlineDraw(gr, ix, iy)
        'draw of isoline
        IsoDraw(gr, ix, iy)
        ' AxisDraw runs last so the frame, grid and names are drawn over the filled contours.
        AxisDraw(gr)
        '
    End Sub
    '
    '*****<ルーチン名 DrawAreaSet>*****
    '
    '機能………<描画領域設定>
    '         :FormLoad,Button3_Click
    '入力………PictureBox1.Width/Height,ISizeName,ISizeNum
    '出力………Xlower/Xupper/Ylower/Yupperを設定<m>
    '         :
    '備考………<入力部>PictureBox1
    '         :
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub DrawAreaSet()
        '
        '******<x,y minimum,maximum axis>*****
        '
        ContCom.Xlower = 40
        ' The right margin of 170 holds the level legend, which IsoDraw places from Xupper + 35
        ' outward; the bottom margin holds the x labels and name.
        ContCom.Xupper = PictureBox1.Width - 170
        ContCom.Ylower = 40
        ContCom.Yupper = PictureBox1.Height - 60
        '
    End Sub
    '
    '*****<ルーチン名 ElemDraw>*****
    '
    '機能………<要素の描画>
    '         :DrawExe
    '入力………Knum(4),Xdumy(),Ydumy(),Zdumy(),Zstd()
    '         :kstart,kend(高さの位置座標限界左・右記憶),ndiv(分割数)
    '出力………PictureBox1
    '         :
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub ElemDraw(ByRef gr As Graphics, ByVal kstart As Integer, ByVal kend As Integer, ByVal ndiv As Integer, ByVal zmax As Single, ByVal zmin As Single)
        '
        '******<dimension>*****
        '
        Dim k, kflag, kon, koffn, kx, kcheck, ks1, ks2, kc, kn As Integer
        ' kbandb is the previous level's crossing count; kstp becomes 1 once a crossing level has
        ' been stored.
        Dim kbandb, ksmin, ksmax, kstp, kup As Integer
        Dim ks, kside, m, kband As Integer
        ' zrate is the fraction of a side from its first node to the crossing point.
        Dim z1, z2, zabs, zrate, zzside As Single
        Dim colorx As Color
        Dim pen1 As Pen
        '
        '******<check value>*****
        'ElemDraw
        '
        If zmin < Zstd(0) Then
            ' ksmin = 1 when the element extends below the lowest level; the first cut then only
            ' draws a line, because nothing below the level range is filled.
            ksmin = 1
        Else
            ksmin = 0
        End If
        If zmax > Zstd(ndiv) Then
            ' ksmax = 1 when the element extends above the top level; the part above the last
            ' level is then not filled.
            ksmax = 1
        Else
            ksmax = 0
        End If
        ' kcheck stays 1 only if all three node values are equal, a flat element that no level
        ' crosses as a line.
        kcheck = 1
        For k = 1 To 2
            For kx = k + 1 To 3
                If Zdumy(k) <> Zdumy(kx) Then
                    kcheck = 0
                    Exit For
                End If
            Next kx
            If kcheck = 0 Then Exit For
        Next k
        '
        '******<draw of contour band>*****
        'ElemDraw
        '
        If kcheck > 0 Then
            ' For a flat element kstart == kend; kflag marks that the value sits exactly on that
            ' level.
            If Zdumy(1) = Zstd(kstart) Then
                kflag = 1
            Else
                kflag = 0
            End If
            ' Line mode or a value on the level uses that level's colour; fill mode otherwise uses
            ' the next level up, capped at ndiv. Example: levels 0, 10, 20 and all values 15 give
            ' kstart 1, so the colour comes from Kstd(2).
            If ContCom.Kcolorfill = 0 Or kflag > 0 Then
                kn = kstart
            Else
                If kstart < ndiv Then
                    kn = kstart + 1
                Else
                    kn = ndiv
                End If
            End If
            ' In line mode a flat element draws its edges only when it lies exactly on a level.
            If ContCom.Kcolorfill > 0 Or kflag > 0 Then
                ColorSet(Kstd(kn), colorx)
                TriAngleE(gr, colorx)
            End If
            Exit Sub
        End If
        kstp = 0
        '
        '******<selection start>*****
        'ElemDraw
        '
        For m = kstart To kend 'int version changed
            ColorSet(Kstd(m), colorx)
            pen1 = New Pen(colorx)
            '******
            kband = 0
            ' Visit side kx from node kx to node kon, where side 3 wraps back to node 1; a side
            ' with equal end values is skipped, which also avoids a division by zero in zrate.
            For kx = 1 To 3
                If kx < 3 Then
                    kon = kx + 1
                Else
                    kon = 1
                End If
                If Zdumy(kx) = Zdumy(kon) Then Continue For
                z1 = Zstd(m) - Zdumy(kx)
                z2 = Zstd(m) - Zdumy(kon)
                ' The product is zero or negative when the level lies between the two end values
                ' inclusive, so the side is crossed or touched at an end.
                If z1 * z2 <= 0 Then
                    kband = kband + 1
                    Ksnum(kband) = kx
                    zabs = Math.Abs(Zdumy(kx) - Zdumy(kon))
                    ' Linear interpolation. Example: end values 10 and 20 with level 12 give z1 =
                    ' 2, zabs = 10 and zrate = 0.2, so the point is 0.8 of the first node plus 0.2
                    ' of the second.
                    zrate = Math.Abs(z1 / zabs)
                    ' Snapping to exactly 0 or 1 makes a crossing at a node equal to that node's
                    ' coordinates. The exact equality tests here, in CP3Prep, ZvalueCheck and the
                    ' node lookups below, depend on that.
                    If zrate < 0.0001 Then
                        zrate = 0
                    Else
                        If Math.Abs(zrate - 1) < 0.0001 Then zrate = 1
                    End If
                    zzside = 1 - zrate
                    Xside(kband) = zzside * Xbuf(kx) + zrate * Xbuf(kon)
                    Yside(kband) = zzside * Ybuf(kx) + zrate * Ybuf(kon)
                End If
            Next kx
            If kband > 0 Then
                Select Case kband
                    Case 2
                        ' Two identical points mean the level only touches a vertex, so it is
                        ' handled as a single point.
                        If Xside(1) = Xside(2) And Yside(1) = Yside(2) Then
                            kband = 1
                        End If
                    Case 3
                        ' Three crossings mean the level passes through a node and crosses the
                        ' opposite side; they are reordered so the coincident pair comes first.
                        CP3Prep()
                    Case Else
                        Exit Select
                End Select
                If kstp = 0 Then
                    'ElemDraw
                    Select Case kband
                        ' The level only touches a vertex; a zero-length line is drawn. In fill
                        ' mode, ZvalueCheck sets kflag when a neighbouring node is lower than the
                        ' touched vertex, and the whole triangle then takes this level's colour.
                        Case 1
                            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(1), Yside(1))
                            If ContCom.Kcolorfill > 0 Then
                                ZvalueCheck(kflag)
                                If kflag > 0 Then
                                    TriAngleE(gr, colorx)
                                End If
                            End If
                        Case 2
                            ' Two distinct crossings. When the element reaches below the level
                            ' range, only the line is drawn. Otherwise the part below the level is
                            ' painted in this level's colour: a quadrilateral when the cut-off
                            ' node kc is above the level, and the small triangle at kc when kc is
                            ' below it.
                            If ksmin > 0 Then
                                gr.DrawLine(pen1, Xside(1), Yside(1), Xside(2), Yside(2))
                            Else
                                ks1 = Ksnum(1)
                                ks2 = Ksnum(2)
                                CrossNode(ks1, ks2, kc)
                                If Zdumy(kc) > Zstd(m) Then
                                    QuadRangle2(gr, ks1, ks2, kc, colorx)
                                Else
                                    TriAngle(gr, kc, colorx)
                                End If
                            End If
                        Case 3
                            ' koffn = 0 makes CP3Treat draw only the line, for the same reason as
                            ' ksmin in the two-crossing case.
                            If ksmin > 0 Then
                                koffn = 0
                            Else
                                koffn = 1
                            End If
                            CP3Treat(gr, m, colorx, koffn)
                            ' CP3Treat reduced the entries to two, so the saved count must match.
                            kband = 2
                        Case Else
                            Exit Select
                    End Select
                Else
                    'ElemDraw
                    Select Case kbandb
                        ' Previous level touched a vertex. A current single touch means the band
                        ' fills the whole element.
                        Case 1
                            Select Case kband
                                Case 1
                                    gr.DrawLine(pen1, Xside(1), Yside(1), Xside(1), Yside(1))
                                    If ContCom.Kcolorfill > 0 Then
                                        TriAngleE(gr, colorx)
                                    End If
                                Case 2
                                    ' kside is the node under the previous touch point; if it is
                                    ' the node cut off by the current line, the band is that
                                    ' triangle, otherwise the quadrilateral on the other side of
                                    ' the cut.
                                    For k = 1 To 3
                                        If Xsideb(1) = Xbuf(k) And Ysideb(1) = Ybuf(k) Then
                                            kside = k
                                            Exit For
                                        End If
                                    Next k
                                    ks1 = Ksnum(1)
                                    ks2 = Ksnum(2)
                                    CrossNode(ks1, ks2, kc)
                                    If kside = kc Then
                                        TriAngle(gr, kc, colorx)
                                    Else
                                        QuadRangle2(gr, ks1, ks2, kc, colorx)
                                    End If
                                Case 3
                                    CP3Treat(gr, m, colorx, ContCom.Kcolorfill)
                                    kband = 2
                                Case Else
                                    Exit Select
                            End Select
                        ' Previous level crossed two sides. A current vertex touch is the node kc;
                        ' kside is the node cut off by the previous line, and it selects the
                        ' triangle or the quadrilateral between the previous cut and the other two
                        ' nodes.
                        Case 2
                            'ElemDraw
                            Select Case kband
                                Case 1
                                    For k = 1 To 3
                                        If Xside(1) = Xbuf(k) And Yside(1) = Ybuf(k) Then
                                            kc = k
                                            Exit For
                                        End If
                                    Next k
                                    ks1 = Ksnumb(1)
                                    ks2 = Ksnumb(2)
                                    CrossNode(ks1, ks2, kside)
                                    If kc = kside Then
                                        TriAngle2(gr, kc, colorx)
                                    Else
                                        QuadRangle3(gr, ks1, ks2, kside, colorx)
                                    End If
                                Case 2
                                    ' Both cuts cross the same pair of sides, so the band is the
                                    ' quadrilateral between them; otherwise the cuts share one
                                    ' side and the band also includes one node, forming a
                                    ' pentagon.
                                    If Ksnum(1) = Ksnumb(1) And Ksnum(2) = Ksnumb(2) Then
                                        QuadRangle(gr, colorx)
                                    Else
                                        Pentagon(gr, colorx)
                                    End If
                                Case 3
                                    ' The current level passes through a node; QuadRangle4 fills
                                    ' the band and trims the entries to two.
                                    QuadRangle4(gr, colorx)
                                    kband = 2
                                Case Else
                                    Exit Select
                            End Select
                        Case Else
                            Exit Select
                    End Select
                End If
                '******
                'ElemDraw
                If m = kend And ContCom.Kcolorfill > 0 Then
                    If kband > 0 And ksmax = 0 Then
                        If m < ndiv Then
                            kup = m + 1
                        Else
                            kup = ndiv
                        End If
                        ColorSet(Kstd(kup), colorx)
                        LastTreat(gr, kband, m, colorx)
                    End If
                Else
                    ' Save this level's crossings as the previous cut for the next pass.
                    kstp = 1
                    For ks = 1 To kband
                        Ksnumb(ks) = Ksnum(ks)
                        Xsideb(ks) = Xside(ks)
                        Ysideb(ks) = Yside(ks)
                    Next ks
                    kbandb = kband
                End If
            ElseIf kstart = kend And ContCom.Kcolorfill > 0 Then
                'ElemDraw
                If kstart < ndiv Then
                    kup = kstart + 1
                Else
                    kup = ndiv
                End If
                ColorSet(Kstd(kup), colorx)
                ContCom.Xdraw(1) = Xbuf(1)
                ContCom.Xdraw(2) = Xbuf(2)
                ContCom.Xdraw(3) = Xbuf(3)
                ContCom.Ydraw(1) = Ybuf(1)
                ContCom.Ydraw(2) = Ybuf(2)
                ContCom.Ydraw(3) = Ybuf(3)
                ContCom.PaintExe(gr, 3, colorx, 0)
            End If
            pen1.Dispose()
        Next m
        '
    End Sub
    '
    '*****<ルーチン名 ElemSearch>*****
    '
    '機能………描画する要素を探す
    '入力………XaxisMin,XaxisMax,YaxisMin,YaxisMax,Nelem,Knum,X,Y
    '出力………KdrawElem
    '備考………<入力部>
    '変更履歴…190409 int eger変換誤り訂正
    '
    Private Sub ElemSearch()
        '
        '******<要素番号検索>*****
        'ContDraw3Form
        '
        For k1 As Integer = 1 To ContCom.Nelem '190409
            ' Each of the three nodes of the element is checked against the axis box.
            For k2 As Integer = 1 To 3
                Dim k = ContCom.NNelem(k1, k2)
                Dim x = ContCom.X(k)
                Dim y = ContCom.Y(k)
                ' The product is positive only when the value lies outside the closed interval
                ' [min, max]. Example: x = 5 with range 0 to 4 gives 5 * 1 = 5.
                Dim d1 = (x - ContCom.XaxisMin) * (x - ContCom.XaxisMax)
                Dim d2 = (y - ContCom.YaxisMin) * (y - ContCom.YaxisMax)
                '******
                'ContDraw3Form
                '
                If d1 > 0 Or d2 > 0 Then
                    ' One node outside excludes the element, and the remaining nodes are not
                    ' checked.
                    KdrawElem(k1) = 0
                    Exit For
                Else
                    ' The element is marked for drawing only after all three nodes have passed.
                    If k2 = 3 Then
                        KdrawElem(k1) = 1
                    End If
                End If
            Next k2
        Next k1
        '
    End Sub
    '
    '*****<ルーチン名 FigureCalc>*****
    '
    '機能………<桁数計算>
    '入力………<vmin,vmax,ksf(sf桁)>
    '出力………<kcount(最大ケタ数+sf桁+小数点)>
    '備考………
    '変更履歴…
    '
    Private Sub FigureCalc(ByVal vmin As Single, ByVal vmax As Single, ByVal ksf As Integer,
 ByRef kcount As Integer)
        '
        '******<dimension>*****
        '
        Dim ibuf As String
        Dim k As Integer
        '
        '******<figure calc>*****
        '
        ibuf = Str(CInt(vmin))
        ' Str adds a leading space for non-negative numbers and LTrim removes it, while a minus
        ' sign is counted. Example: vmin = -12.3 rounds to -12 and gives 3.
        kcount = Len(LTrim(ibuf))
        ibuf = Str(CInt(vmax))
        k = Len(LTrim(ibuf))
        If k > kcount Then
            kcount = k
        End If
        If ksf > 0 Then
            ' Room for ksf decimals and the point. Example: widths 3 and 3 with ksf = 2 give 6.
            kcount = kcount + ksf + 1
        End If
        '
    End Sub
    '
    '*****<ルーチン名 IsoDraw>*****
    '
    '機能………<等値線(等値面)の描画>
    '入力………
    '         :Zstd(),Kstd()等,XGstart(x軸の始値),YGend,ynew(y軸の末値),MeshZ(分割数)
    '         :
    '出力      :
    '         :gr(描画ポインタ)
    '         :
    '         :
    '備考………<kstd>:等値線(等値面)の線(面)番号
    '         :<入力部>XGstart,YGend,YGstart,MeshZ
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub IsoDraw(ByRef gr As Graphics, ByVal xratio As Single, ByVal yratio As Single)
        '
        '******<dimension>*****
        '
        Dim klift, istart, kend, k, kdelta, ztdiv As Integer
        ' Legend geometry: colour bar from xleft to xright, labels at xlabel, and yprev is the
        ' previous band edge.
        Dim xleft, xlabel, xright, ytop, yprev As Single
        Dim ks, kst, ked As Integer
        Dim x1, y1, ylabel, yline As Single
        Dim zmin, zmax, zstep, zvalue, zemax, zemin As Single
        Dim ystr As String
        Dim colorx As Color
        Dim font1 As New Font("ＭＳ ゴシック", 9)
        '
        '******<定数・変数の設定>*****
        '
        istart = 1
        ' Every element from 1 to Nelem is considered, filtered by KdrawElem.
        kend = ContCom.Nelem
        ztdiv = ContCom.MeshZ
        zmin = ContCom.ZdispMin
        zmax = ContCom.ZdispMax
        ' Levels are evenly spaced between ZdispMin and ZdispMax in MeshZ steps.
        zstep = (zmax - zmin) / ztdiv
        xleft = ContCom.Xupper + 35
        xright = xleft + 40
        xlabel = xright + 5
        ytop = ContCom.Ylower
        ' Each legend band is 20 units tall, or 1 unit when there are more than 20 levels, so the
        ' bar stays on the page.
        kdelta = 20
        If ztdiv > 20 Then kdelta = 1
        klift = 4
        ' The legend is drawn from its bottom edge upward, one band per level.
        yline = ytop + kdelta * ztdiv
        '******
        For k = 0 To ztdiv
            ' The last level is set to zmax exactly, so adding steps cannot leave it slightly off.
            ' Example: with MeshZ = 4 the colour indices become 0, 128, 256, 383 and 511.
            If k < ztdiv Then
                zvalue = zmin + zstep * k
            Else
                zvalue = zmax
            End If
            Zstd(k) = zvalue
            Kstd(k) = CInt(511 * k / ztdiv)
            ColorSet(Kstd(k), colorx)
            Dim pen1 As New Pen(colorx)
            ' Level 0 gets only a line. Each later level fills the band between the previous edge
            ' and its own edge with its own colour, matching ElemDraw, which paints the region
            ' below a level with that level's colour.
            If k = 0 Then
                gr.DrawLine(pen1, xleft, yline, xright, yline)
            Else
                yline = yline - kdelta
                If ContCom.Kcolorfill > 0 Then
                    ContCom.Xdraw(1) = xleft
                    ContCom.Xdraw(2) = xright
                    ContCom.Xdraw(3) = xright
                    ContCom.Xdraw(4) = xleft
                    ContCom.Ydraw(1) = yline
                    ContCom.Ydraw(2) = yline
                    ContCom.Ydraw(3) = yprev
                    ContCom.Ydraw(4) = yprev
                    ContCom.PaintExe(gr, 4, colorx, 0)
                Else
                    gr.DrawLine(pen1, xleft, yline, xright, yline)
                End If
            End If
            ' Every level is labelled when there are 20 or fewer; otherwise only levels 0, 64,
            ' 128, 192 and 256 are labelled.
            If ztdiv < 21 Or k = 0 Or k = 64 Or k = 128 Or k = 192 Or k = 256 Then
                ystr = Str(zvalue)
                ylabel = yline - klift
                gr.DrawString(ystr, font1, Brushes.Black, xlabel, ylabel)
            End If
            yprev = yline
        Next k
        '******<selection start>*****
        For k = istart To kend
            'IsoDraw
            If KdrawElem(k) > 0 Then
                '******
                Knum(1) = ContCom.NNelem(k, 1)
                ' The three node numbers of element k go to Knum for TriAngleSet.
                Knum(2) = ContCom.NNelem(k, 2)
                Knum(3) = ContCom.NNelem(k, 3)
                '******<trianglex set>*****
                TriAngleSet()
                '******<max & min value check>*****
                LimitValue(zemax, zemin)
                '******<color division set start-end order>*****
                DivSet(kst, ked, ztdiv, zemax, zemin)
                ' kst = -1 means the element is wholly outside the level range and draws nothing.
                If kst >= 0 Then
                    '******<xy-basis coordinates change>*****
                    For ks = 1 To 3
                        ' Map each node to drawing units into Xbuf and Ybuf before ElemDraw reads
                        ' them.
                        x1 = Xdumy(ks)
                        y1 = Ydumy(ks)
                        XYCalc(x1, y1, xratio, yratio)
                        Xbuf(ks) = x1
                        Ybuf(ks) = y1
                    Next ks
                    '****** <element isoline decision>
                    ElemDraw(gr, kst, ked, ztdiv, zemax, zemin)
                End If
            End If
        Next k
        font1.Dispose()
        '
    End Sub
    '
    '*****<ルーチン名 LastTreat>*****
    '
    '機能………<最後の処理>
    'K-ANA7は145-173行
    '入力………Xside,Yside,Zdumy()等,gr(描画ポインタ),icc(2本の線の時1,3本の時2)
    '出力………
    '備考………<除外>
    '         :
    '変更履歴…
    '
    Private Sub LastTreat(ByRef gr As Graphics, ByVal ic As Integer, ByVal idiv As Integer,
 ByVal colorx As Color)
        '
        '******<dimension>*****
        '
        Dim k, kout1, kout2, kcount, knum1, knumb As Integer
        '
        '******<out boundary check>*****
        '
        kcount = 0
        ' Collect up to two nodes lying above level idiv; kcount is their number.
        For k = 1 To 3
            If Zdumy(k) > Zstd(idiv) Then
                kcount = kcount + 1
                If kcount = 1 Then
                    kout1 = k
                Else
                    kout2 = k
                End If
            End If
        Next k
        '
        '******<let's draw>*****
        '
        If ic = 1 Then
            ' With a single touch point, the region above the level is the triangle formed by the
            ' touch point and the two nodes above it.
            If kcount > 0 Then
                ContCom.Xdraw(1) = Xside(1)
                ContCom.Xdraw(2) = Xbuf(kout1)
                ContCom.Xdraw(3) = Xbuf(kout2)
                ContCom.Ydraw(1) = Yside(1)
                ContCom.Ydraw(2) = Ybuf(kout1)
                ContCom.Ydraw(3) = Ybuf(kout2)
                ContCom.PaintExe(gr, 3, colorx, 0)
            End If
        Else
            Select Case kcount
                Case 1
                    ' One node above the level: the region is the triangle formed by the two
                    ' crossings and that node.
                    ContCom.Xdraw(1) = Xside(1)
                    ContCom.Xdraw(2) = Xside(2)
                    ContCom.Xdraw(3) = Xbuf(kout1)
                    ContCom.Ydraw(1) = Yside(1)
                    ContCom.Ydraw(2) = Yside(2)
                    ContCom.Ydraw(3) = Ybuf(kout1)
                    ContCom.PaintExe(gr, 3, colorx, 0)
                Case 2
                    'LastTreat
                    knum1 = Ksnum(1)
                    ' Two nodes above: the quadrilateral must go crossing 1, crossing 2, the node
                    ' beside crossing 2 and the node beside crossing 1. If kout1 is not an end of
                    ' side Ksnum(1), the nodes are swapped so the outline does not cross itself.
                    NodeCheck(knum1, kout1, knumb)
                    If knumb = 0 Then
                        Dim work As Integer
                        work = kout1
                        kout1 = kout2
                        kout2 = work
                    End If
                    ContCom.Xdraw(1) = Xside(1)
                    ContCom.Xdraw(2) = Xside(2)
                    ContCom.Xdraw(3) = Xbuf(kout2)
                    ContCom.Xdraw(4) = Xbuf(kout1)
                    ContCom.Ydraw(1) = Yside(1)
                    ContCom.Ydraw(2) = Yside(2)
                    ContCom.Ydraw(3) = Ybuf(kout2)
                    ContCom.Ydraw(4) = Ybuf(kout1)
                    ContCom.PaintExe(gr, 4, colorx, 0)
            End Select
        End If
        '
    End Sub
    '
    '*****<ルーチン名 LimitValue>*****
    '
    '機能………<最大・最小値>
    '入力………Zdumy()[3]
    '出力………zmax(最大値),zmin(最小値)
    '備考………
    '変更履歴…
    '
    Private Sub LimitValue(ByRef zmax As Single, ByRef zmin As Single)
        '
        '******<linetry check>*****
        '
        For k As Integer = 1 To 3
            ' The first node seeds both limits; later nodes only widen them.
            If k = 1 Then
                zmin = Zdumy(1)
                zmax = Zdumy(1)
            Else
                If Zdumy(k) < zmin Then
                    zmin = Zdumy(k)
                ElseIf Zdumy(k) > zmax Then
                    zmax = Zdumy(k)
                End If
            End If
        Next k
        '
    End Sub
    '
    '*****<ルーチン名 NodeCheck>*****
    '
    '機能………<節点の一致チェック>
    '         :TriSort2line
    '入力………ksb(ks節点1or2をベース),kb(kout節点1or2(cr1or2))
    '出力………kh(1節点一致,0一致していない)
    '備考………
    '         :
    '変更履歴…
    '
    Private Sub NodeCheck(ByVal ksb As Integer, ByVal kb As Integer, ByRef kh As Integer)
        '
        kh = 0
        '******<node serarch>*****
        'TriSort2line,CP3Treat
        '
        Select Case ksb
            ' Side ksb has nodes ksb and the next node, wrapping 3 to 1; kh = 1 when kb is one of
            ' them.
            Case 1
                If kb = 1 Or kb = 2 Then
                    kh = 1
                End If
            Case 2
                If kb = 2 Or kb = 3 Then
                    kh = 1
                End If
            Case 3
                If kb = 3 Or kb = 1 Then
                    kh = 1
                End If
            Case Else
                Exit Select
        End Select
        '
    End Sub
    '
    '*****<ルーチン名 OutlineDraw>*****
    '
    '機能………<外郭線の描画>
    '入力………X,Y,Nelem,NNelem,Knum,Kwidth
    '         :
    '出力      :
    '         :gr(描画ポインタ)
    '         :
    '         :
    '備考………<入力部>PictureBox1,XSgna1,YSgna1,XSgna2,YSgna2,Xmag,Ymag1,Ymag2,
    '         :<考え方>1,外郭辺は同一節点対を持つ要素を比較し、
    '         :         複数関与している辺が要素内でない事
    '         :         より判定できる
    '         :        2,X,Y,Nelem,NNelemはInputFileOutBasis2にて計算済みなので
    '         :        分割数を前提にした初期化の必要がない
    '変更履歴…
    '
    Private Sub OutlineDraw(ByRef gr As Graphics, ByVal xratio As Single, ByVal yratio As Single)
        '
        '******<dimension>*****
        '
        Dim k1, kj, k2, k3, k4, ky, ky1, ky2, kin As Integer
        Dim x1, y1, x2, y2 As Single
        ' nline(k, j) = 1 marks edge j of element k as shared with another drawn element; edge j
        ' runs from the node before j (node 3 for j = 1) to node j.
        Dim nline(ContCom.Nelem, 3) As Integer '<外郭線分の有無判定記憶配列>
        '
        '******<substitution of index>*****
        '
        'Util-K-ANA2
        'OutlineDraw
        '
        For k1 = 1 To ContCom.Nelem - 1
            If KdrawElem(k1) > 0 Then
                k2 = ContCom.NNelem(k1, 3)
                For kj = 1 To 3
                    k3 = ContCom.NNelem(k1, kj)
                    For k4 = k1 + 1 To ContCom.Nelem
                        If KdrawElem(k4) > 0 Then
                            ky1 = ContCom.NNelem(k4, 3)
                            For ky2 = 1 To 3
                                ky = ContCom.NNelem(k4, ky2)
                                ' kin = 1 from ContCom.NumCheck is treated as a shared edge, and
                                ' both elements' entries are marked.
                                ContCom.NumCheck(kin, k2, k3, ky1, ky)
                                If kin = 1 Then
                                    nline(k1, kj) = 1
                                    nline(k4, ky2) = 1
                                End If
                                ' ky1 and k2 step forward so that each edge is taken as the pair
                                ' (previous node, current node).
                                ky1 = ky
                            Next ky2
                        End If
                    Next k4
                    k2 = k3
                Next kj
            End If
        Next k1
        '******<line-draw>*****
        For k1 = 1 To ContCom.Nelem '正則化
            ' Only edges with no drawn neighbour are drawn, which gives the outer boundary; an
            ' edge next to an element outside the axis box counts as boundary.
            If KdrawElem(k1) > 0 Then
                k2 = ContCom.NNelem(k1, 3)
                ' Same data-to-drawing mapping as XYCalc: offset from the axis minimum, scale,
                ' then flip y from the bottom edge.
                x1 = ContCom.X(k2) - ContCom.XaxisMin
                y1 = ContCom.Y(k2) - ContCom.YaxisMin
                x1 = x1 * xratio + XGstart
                y1 = YGstart - y1 * yratio
                For kj = 1 To 3
                    ky = ContCom.NNelem(k1, kj)
                    x2 = ContCom.X(ky) - ContCom.XaxisMin
                    y2 = ContCom.Y(ky) - ContCom.YaxisMin
                    x2 = x2 * xratio + XGstart
                    y2 = YGstart - y2 * yratio
                    If nline(k1, kj) = 0 Then
                        gr.DrawLine(Pens.Black, x1, y1, x2, y2)
                    End If
                    x1 = x2
                    y1 = y2
                Next kj
            End If
        Next k1
        '
    End Sub
    '
    '*****<ルーチン名 OtherNode>*****
    '
    '機能………<別の節点の節点番号を設定する ks1,ks2>
    '入力………ksb(cross1節点番号),kc(cross2節点番号)
    '出力………kx(別の節点の節点番号)
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub OtherNode(ByVal ksb As Integer, ByVal kc As Integer, ByRef kx As Integer)
        '
        Select Case ksb
            ' Returns the end of side ksb that is not node kc; callers pass a kc that lies on that
            ' side.
            Case 1
                If kc = 1 Then
                    kx = 2
                Else
                    kx = 1
                End If
            Case 2
                If kc = 2 Then
                    kx = 3
                Else
                    kx = 2
                End If
            Case 3
                If kc = 3 Then
                    kx = 1
                Else
                    kx = 3
                End If
            Case Else
                Exit Select
        End Select
        '
    End Sub
    '
    '*****<ルーチン名 Pentagon>*****
    '
    '機能………<五角形の場合の処理>
    '入力………colorx(色)
    '出力………
    '備考………<入力>:Ksnum(),Ksnumb(),Xbuf(),Ybuf(),Xside(),
    '         :      :Yside(),Xsideb(),Ysideb()
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub Pentagon(ByRef gr As Graphics, ByVal colorx As Color)
        '
        '******<dimension>*****
        '
        Dim ksame, kother, ksameb, kotherb As Integer
        Dim k1, k2, ks1, ks2, kc, kx As Integer
        '
        '******<common ks-number clear>*****
        '
        For k1 = 1 To 2
            For k2 = 1 To 2
                If Ksnum(k1) = Ksnumb(k2) Then
                    ksame = k1
                    If ksame = 1 Then
                        kother = 2
                    Else
                        kother = 1
                    End If
                    ksameb = k2
                    If ksameb = 1 Then
                        kotherb = 2
                    Else
                        kotherb = 1
                    End If
                End If
            Next k2
        Next k1
        '
        '******<cross point number,other node number>*****
        '
        ks1 = Ksnum(ksame)
        ' kc is the node shared by the current sides and kx is the other end of the side crossed
        ' only by the current level; that node lies inside the band.
        ks2 = Ksnum(kother)
        CrossNode(ks1, ks2, kc)
        OtherNode(ks2, kc, kx)
        '******<draw of one line>*****
        '
        If ContCom.Kcolorfill > 0 Then
            ' Five vertices go around the band in order: current shared-side point, current other
            ' point, node kx, previous other point and previous shared-side point.
            ContCom.Xdraw(1) = Xside(ksame)
            ContCom.Xdraw(2) = Xside(kother)
            ContCom.Xdraw(3) = Xbuf(kx)
            ContCom.Xdraw(4) = Xsideb(kotherb)
            ContCom.Xdraw(5) = Xsideb(ksameb)
            ContCom.Ydraw(1) = Yside(ksame)
            ContCom.Ydraw(2) = Yside(kother)
            ContCom.Ydraw(3) = Ybuf(kx)
            ContCom.Ydraw(4) = Ysideb(kotherb)
            ContCom.Ydraw(5) = Ysideb(ksameb)
            ContCom.PaintExe(gr, 5, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(ksame), Yside(ksame), Xside(kother), Yside(kother))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 QuadRangle>*****
    '
    '機能………<四角形色付け>
    '入力………Xside,Yside,Xsideb,Ysideb
    '出力………
    '備考………<入力>:Ksnumb(),Xside(),Xsideb=1,Yside(),Ysideb()
    '         :Ksnum()
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub QuadRangle(ByRef gr As Graphics, ByVal colorx As Color)
        '
        If ContCom.Kcolorfill > 0 Then
            ' Previous points are listed in reverse so the four vertices go around the band
            ' instead of crossing.
            ContCom.Xdraw(1) = Xside(1)
            ContCom.Xdraw(2) = Xside(2)
            ContCom.Xdraw(3) = Xsideb(2)
            ContCom.Xdraw(4) = Xsideb(1)
            ContCom.Ydraw(1) = Yside(1)
            ContCom.Ydraw(2) = Yside(2)
            ContCom.Ydraw(3) = Ysideb(2)
            ContCom.Ydraw(4) = Ysideb(1)
            ContCom.PaintExe(gr, 4, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(2), Yside(2))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 QuadRangle2>*****
    '
    '機能………<四角形色付け2>
    '入力………Xside(),Yside(),Xbuf(),Ybuf()
    '出力………
    '備考………<入力>:Ksnum(),gr(),kstart(),kend(),ndiv(),
    '         :colorx(色)
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub QuadRangle2(ByRef gr As Graphics, ByVal ks1 As Integer, ByVal ks2 As Integer,
 ByVal kc As Integer, ByVal colorx As Color)
        '
        '******<dimension>*****
        '
        Dim kd1, kd2 As Integer
        '
        '******<setting>*****
        '
        If ContCom.Kcolorfill > 0 Then
            ' kd1 and kd2 are the far ends of the two crossed sides, so the quadrilateral is the
            ' part of the element away from node kc.
            OtherNode(ks1, kc, kd1)
            OtherNode(ks2, kc, kd2)
            ContCom.Xdraw(1) = Xside(1)
            ContCom.Xdraw(2) = Xside(2)
            ContCom.Xdraw(3) = Xbuf(kd2)
            ContCom.Xdraw(4) = Xbuf(kd1)
            ContCom.Ydraw(1) = Yside(1)
            ContCom.Ydraw(2) = Yside(2)
            ContCom.Ydraw(3) = Ybuf(kd2)
            ContCom.Ydraw(4) = Ybuf(kd1)
            ContCom.PaintExe(gr, 4, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(2), Yside(2))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 QuadRangle3>*****
    '
    '機能………<四角形色付け3>
    '入力………Xside(),Xsideb(),Xbuf(),Yside(),Ysideb(),Ybuf()
    '出力………
    '備考………<入力>:gr(),colorx(色)
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------    
    '
    Private Sub QuadRangle3(ByRef gr As Graphics, ByVal ks1 As Integer, ByVal ks2 As Integer,
 ByVal kc As Integer, ByVal colorx As Color)
        '
        '******<dimension>*****
        '
        Dim kd1, kd2 As Integer
        '
        '******<setting>*****
        '
        If ContCom.Kcolorfill > 0 Then
            ' The current level touches a vertex; the band is the previous cut plus the two nodes
            ' that are not cut off by it, with kd1 next to Xsideb(1) and kd2 next to Xsideb(2).
            OtherNode(ks1, kc, kd1)
            OtherNode(ks2, kc, kd2)
            ContCom.Xdraw(1) = Xbuf(kd1)
            ContCom.Xdraw(2) = Xbuf(kd2)
            ContCom.Xdraw(3) = Xsideb(2)
            ContCom.Xdraw(4) = Xsideb(1)
            ContCom.Ydraw(1) = Ybuf(kd1)
            ContCom.Ydraw(2) = Ybuf(kd2)
            ContCom.Ydraw(3) = Ysideb(2)
            ContCom.Ydraw(4) = Ysideb(1)
            ContCom.PaintExe(gr, 4, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(1), Yside(1))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 QuadRangle4>*****
    '
    '機能………<4角形色付け4>
    '入力………Xside(),Yside(),Xsideb(),Ysideb()
    '出力………
    '備考………<入力>:Ksnumb(),Ksnum(),Knum(),Xdumy(),Ydumy(),Zdumy()
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------    
    '
    Private Sub QuadRangle4(ByRef gr As Graphics, ByVal colorx As Color)
        '
        'QuadRangle4
        '******<dimension>*****
        '
        Dim kset, k, kc, kfix As Integer
        '
        '******<set>*****
        '
        If Ksnumb(1) = Ksnum(3) Then
            kc = 1
            kfix = 2
        Else
            kc = 2
            kfix = 1
        End If
        If ContCom.Kcolorfill > 0 Then
            ContCom.Xdraw(1) = Xside(1)
            ContCom.Xdraw(2) = Xside(3)
            ContCom.Xdraw(3) = Xsideb(kc)
            ContCom.Xdraw(4) = Xsideb(kfix)
            ContCom.Ydraw(1) = Yside(1)
            ContCom.Ydraw(2) = Yside(3)
            ContCom.Ydraw(3) = Ysideb(kc)
            ContCom.Ydraw(4) = Ysideb(kfix)
            ContCom.PaintExe(gr, 4, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(3), Yside(3))
        End If
        '
        '******<end>*****
        '
        If Ksnumb(kfix) = Ksnum(1) Then
            kset = 1
        Else
            kset = 2
        End If
        For k = kset To 2
            Ksnum(k) = Ksnum(k + 1)
            Xside(k) = Xside(k + 1)
            Yside(k) = Yside(k + 1)
        Next k
        ' Keep ascending side order for the next level's comparison.
        If Ksnum(1) > Ksnum(2) Then
            SideChange(1, 2)
        End If
        '
    End Sub
    '
    '*****<ルーチン名 ScaleMake>*****
    '
    '機能………<y軸目盛設定>
    '入力………<vb(変数),ksf(sf桁)>
    '出力………<ib(出力文字)型:String>
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub ScaleMake(ByVal vb As Single, ByVal ksf As Integer, ByRef ib As String)
        '
        '******<dimension>*****
        '
        Dim k, k1, k2, k3, k4 As Integer
        Dim vbb As Single
        '******
        k1 = ksf
        ' With no decimals the value is rounded to an integer.
        If k1 = 0 Then
            ib = Str(CInt(vb))
        Else
            vbb = Math.Pow(10, k1)
            ' Round to ksf decimals, then pad or cut the text to exactly ksf digits after the
            ' point; the leading space from Str stays. Example: 3.14159 with ksf 2 gives " 3.14",
            ' 2.5 gives " 2.50" and 2 gives " 2.00".
            ib = Str(CInt(vb * vbb) / vbb)
            k4 = Len(ib)
            k3 = InStr(ib, ".")
            If k3 = 0 Then
                ib = ib & "."
                For k = 1 To k1
                    ib = ib & "0"
                Next k
            Else
                k2 = k4 - k3 - k1
                If k2 > 0 Then
                    k4 = k4 - k2
                    ib = Mid(ib, 1, k4)
                ElseIf k2 < 0 Then
                    k2 = -k2
                    For k = 1 To k2
                        ib = ib & "0"
                    Next k
                End If
            End If
        End If
        '
    End Sub
    '
    '*****<ルーチン名 SideChange>*****
    '
    '機能………<ks1,xside(),yside()の入れ替え>
    '入力………k1,k2(入れ替え対象指定)
    '出力………
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub SideChange(ByVal k1 As Integer, ByVal k2 As Integer)
        '
        '******<dimension>*****
        '
        Dim ks11 As Integer
        Dim xside11, yside11 As Single
        '
        '******<set>*****
        '
        ks11 = Ksnum(k1)
        ' Swap entries k1 and k2 of Ksnum, Xside and Yside together, so each side number stays
        ' with its point.
        xside11 = Xside(k1)
        yside11 = Yside(k1)
        Ksnum(k1) = Ksnum(k2)
        Xside(k1) = Xside(k2)
        Yside(k1) = Yside(k2)
        Ksnum(k2) = ks11
        Xside(k2) = xside11
        Yside(k2) = yside11
        '
    End Sub
    '
    '*****<ルーチン名 SideNumber>*****
    '
    '機能………<要素辺番号設定>
    '入力………kc,kk(節点番号)
    '出力………kside(要素辺番号)
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub SideNumber(ByVal kc As Integer, ByVal kk As Integer, ByRef kside As Integer)
        '
        '******<dimension>*****
        '
        Dim ks1, ks2 As Integer
        '
        '******<select basis-node number>*****
        '
        If kc < kk Then
            ks1 = kc
            ks2 = kk
        Else
            ks1 = kk
            ks2 = kc
        End If
        '******<set side number>*****
        '
        If ks1 = 1 And ks2 = 3 Then
            kside = 3
        Else
            kside = ks1
        End If
        '
    End Sub
    '
    '*****<ルーチン名 TriAngle>*****
    '
    '機能………<三角型色設定>
    '入力………xside(),yside(),Xbuf(),Ybuf(),colorx(色)
    '出力      
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub TriAngle(ByRef gr As Graphics, ByVal kc As Integer, ByVal colorx As Color)
        '
        If ContCom.Kcolorfill > 0 Then
            ' The triangle formed by the two current crossings and node kc; in line mode only the
            ' current level line.
            ContCom.Xdraw(1) = Xside(1)
            ContCom.Xdraw(2) = Xside(2)
            ContCom.Xdraw(3) = Xbuf(kc)
            ContCom.Ydraw(1) = Yside(1)
            ContCom.Ydraw(2) = Yside(2)
            ContCom.Ydraw(3) = Ybuf(kc)
            ContCom.PaintExe(gr, 3, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xside(1), Yside(1), Xside(2), Yside(2))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 TriAngle2>*****
    '
    '機能………<トライアングル2>
    '入力………
    '出力      
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub TriAngle2(ByRef gr As Graphics, ByVal kc As Integer, ByVal colorx As Color)
        '
        If ContCom.Kcolorfill > 0 Then
            ' The triangle formed by the previous cut and node kc, where the current level
            ' touches.
            ContCom.Xdraw(1) = Xsideb(1)
            ContCom.Xdraw(2) = Xsideb(2)
            ContCom.Xdraw(3) = Xbuf(kc)
            ContCom.Ydraw(1) = Ysideb(1)
            ContCom.Ydraw(2) = Ysideb(2)
            ContCom.Ydraw(3) = Ybuf(kc)
            ContCom.PaintExe(gr, 3, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xbuf(kc), Ybuf(kc), Xbuf(kc), Ybuf(kc))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 TriAngleE>*****
    '
    '機能………<トライアングルE>
    '入力………
    '出力      
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub TriAngleE(ByRef gr As Graphics, ByVal colorx As Color)
        '
        '******<set>*****
        '
        If ContCom.Kcolorfill > 0 Then
            ' The whole element, used for flat elements and for bands that cover the entire
            ' triangle.
            ContCom.Xdraw(1) = Xbuf(1)
            ContCom.Xdraw(2) = Xbuf(2)
            ContCom.Xdraw(3) = Xbuf(3)
            ContCom.Ydraw(1) = Ybuf(1)
            ContCom.Ydraw(2) = Ybuf(2)
            ContCom.Ydraw(3) = Ybuf(3)
            ContCom.PaintExe(gr, 3, colorx, 0)
        Else
            Dim pen1 As New Pen(colorx)
            gr.DrawLine(pen1, Xbuf(1), Ybuf(1), Xbuf(2), Ybuf(2))
            gr.DrawLine(pen1, Xbuf(2), Ybuf(2), Xbuf(3), Ybuf(3))
            gr.DrawLine(pen1, Xbuf(3), Ybuf(3), Xbuf(1), Ybuf(1))
        End If
        '
    End Sub
    '
    '*****<ルーチン名 TriAngleSet>*****
    '
    '機能………<三角型節点座標配列セット(id)>
    '入力………Knum,X(),Y(),Z()
    '出力      
    '備考………
    '変更履歴…
    '
    Private Sub TriAngleSet()
        '
        '******<xy-basis set>*****
        '
        For ks As Integer = 1 To 3
            ' Copy the node values for Knum(1 to 3) so later steps work per element without
            ' indexing the global arrays.
            Dim k = Knum(ks)
            Xdumy(ks) = ContCom.X(k)
            Ydumy(ks) = ContCom.Y(k)
            Zdumy(ks) = ContCom.Z(k)
        Next ks
        '
    End Sub
    '
    '*****<ルーチン名 XYCalc>*****
    '
    '機能………<XY座標計算>
    '入力………xb,yb,xratio,yratio
    '出力      :xb = xratio * xb
    '         :yb = yratio * yb
    '備考………
    '変更履歴…
    '
    '------------------------------------------------------------------------------------------------
    '
    Private Sub XYCalc(ByRef xb As Single, ByRef yb As Single, ByVal xratio As Single,
 ByVal yratio As Single)
        '
        '******<calculate>*****
        '
        Dim xb0, yb0 As Single
        '
        '******<xy-coordinate set>*****
        '
        xb0 = xb - ContCom.XaxisMin
        yb0 = yb - ContCom.YaxisMin
        xb = xb0 * xratio + XGstart
        yb = YGstart - yb0 * yratio
        '
    End Sub
    '
    '*****<ルーチン名 ZvalueCheck>*****
    '
    '機能………Z値の大小チェック
    '入力………Zdumy[3]
    '出力      
    '備考………
    '変更履歴…
    '
    Private Sub ZvalueCheck(ByRef icc As Integer)
        '
        Dim kb As Integer
        '
        '******<point number check>*****
        '
        For k As Integer = 1 To 3
            ' kb is the node at the single touch point, found by exact equality, which relies on
            ' the snapping in ElemDraw.
            If Xbuf(k) = Xside(1) And Ybuf(k) = Yside(1) Then
                kb = k
                Exit For
            End If
        Next k
        '******
        For k As Integer = 1 To 2
            ' Only the first of nodes 1 and 2 that is not kb is compared; icc = 1 when it is lower
            ' than the touched node.
            If k <> kb Then
                If Zdumy(k) < Zdumy(kb) Then
                    icc = 1
                Else
                    icc = 0
                End If
                Exit For
            End If
        Next k
        '
    End Sub
    '
    '------------------------------------------------------------------------------------------------
    'Button1_Click       コピー印刷
    '------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Printing runs through PrintDocument1_PrintPage, which redraws the plot onto the printer
        ' page.
        PrintDocument1.Print()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button2_Click       戻る
    '------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Opens a new ContDraw2 form and closes this one.
        Dim F As New ContDraw2()
        F.Show()
        Me.Close()
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button3_Click       標準・全画面切換
    '------------------------------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button3.Click
        '
        '******<screen-change>*****
        ' 
        If ContCom.Kscreen = 0 Then
            ' Toggle between the working-area layout (0) and the fixed 880 by 592 window (1); the
            ' choice is passed on through ContCom.OptFileOut.
            ContCom.Kscreen = 1
        Else
            ContCom.Kscreen = 0
        End If
        'ContDraw3Form
        '  -->OutputFormOut
        ContCom.OptFileOut()
        '******<format set>*****
        If ContCom.Kscreen = 0 Then
            'ContDraw3Form
            '  -->DrawExe,ContDraw3Form
            Me.DesktopBounds = Screen.PrimaryScreen.WorkingArea 'コンピュータの表示可能領域
            ' The picture box fills the client area less 144 by 104 units, which leaves room for
            ' the controls.
            PictureBox1.Size = New System.Drawing.Size(Me.ClientSize.Width - 144, Me.ClientSize.Height - 104)
        Else
            'ContDraw3Form
            '  -->DrawExe,ContDraw3Form
            SetDesktopBounds(0, 0, 880, 592)
            PictureBox1.Size = New System.Drawing.Size(720, 450)
        End If
        '******<change-paintexe>*****
        'ContDraw3Form
        '  -->PaintExe
        PicImage.Dispose()
        ' The old bitmap is disposed and a new one is made at the new picture box size, then the
        ' plot is fully redrawn.
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
        DrawAreaSet()
        gr.Clear(Color.White)
        'ContDraw3Form
        '  -->PaintExe
        DrawExecute(gr)
        ' The new bitmap starts unzoomed and unpanned, so the view state is reset with it.
        DrawRatio = 1
        Xmove = 0
        Ymove = 0
        gr.Dispose()
        'End
        '
    End Sub
    '------------------------------------------------------------------------------------------------
    'Button4_Click       再描画
    '------------------------------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button4.Click
        '
        '******<change-paintexe>*****
        '
        PicImage.Dispose()
        ' Full redraw at the current size; it picks up edited font sizes and the grid radio
        ' choice.
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
        DrawAreaSet()
        gr.Clear(Color.White)
        'ContDraw3Form
        '  -->DrawExecute
        DrawExecute(gr)
        DrawRatio = 1
        Xmove = 0
        Ymove = 0
        gr.Dispose()
        'End
        '
    End Sub
    '
    '当ファイルの空欄格納ルーチン
    Private Sub AxisDraw(ByRef gr As Graphics)
        '
        Dim font1 As New Font("ＭＳ ゴシック", ISizeName)
        Dim pen1 As New Pen(Color.Black)
        Dim str0 As String
        Dim k As Integer
        Dim x1, x2, y1, y2, ydown As Single
        ' The grid uses a dotted pen; the frame itself is solid black.
        pen1.DashStyle = Drawing2D.DashStyle.Dot
        x1 = XGend - XGstart
        y1 = YGstart - YGend
        gr.DrawRectangle(Pens.Black, XGstart, YGend, x1, y1)
        If Kgrad > 0 Then
            'x-gridsize
            If ContCom.MeshX > 1 Then
                ' Grid lines are evenly spaced between the frame edges at MeshX - 1 and MeshY - 1
                ' inner positions.
                y1 = XGstart
                x1 = (XGend - XGstart) / ContCom.MeshX
                For k = 1 To ContCom.MeshX - 1
                    y1 = y1 + x1
                    gr.DrawLine(pen1, y1, YGstart, y1, YGend)
                Next k
            End If
            'y-gridsize
            If ContCom.MeshY > 1 Then
                y2 = YGstart
                x2 = (YGstart - YGend) / ContCom.MeshY
                For k = 1 To ContCom.MeshY - 1
                    y2 = y2 - x2
                    gr.DrawLine(pen1, XGstart, y2, XGend, y2)
                Next k
            End If
        End If
        'y-position of label name
        x1 = ISizeName / 11
        If ContCom.NameX <> "" Then
            y1 = 0.5 * (XGend + XGstart)
            'ContDraw3Form
            '  -->AxisXDraw
            str0 = ContCom.NameX
            ' The x axis name is roughly centred below the frame using about 6 units per character
            ' at the default size, and it is not allowed to start left of XGstart + 10 units.
            x2 = y1 - x1 * 6 * Len(str0)
            If x2 < XGstart + 10 * x1 Then x2 = XGstart + 10 * x1
            ydown = YGstart + 30
            gr.DrawString(ContCom.NameX, font1, Brushes.Black, x2, ydown)
        End If
        'x-position of label name
        If ContCom.NameY <> "" Then
            y2 = 0.5 * (YGend + YGstart)
            'ContDraw3Form
            '  -->AxisYDraw
            str0 = ContCom.NameY
            ' The y axis name is rotated -90 degrees around a point about 20 units from the left,
            ' and it is kept at least 20 units above the bottom edge.
            ydown = y2 + x1 * 3 * Len(str0)
            If ydown > YGstart - x1 * 20 Then ydown = YGstart - x1 * 20
            y1 = x1 * 20
            Dim transb As System.Drawing.Drawing2D.Matrix = gr.Transform
            gr.TranslateTransform(y1, ydown)
            gr.RotateTransform(-90)
            gr.DrawString(ContCom.NameY, font1, Brushes.Black, 0, 0)
            ' The saved transform is restored so later drawing is not rotated.
            gr.Transform = transb
        End If
        font1.Dispose()
        pen1.Dispose()
        '
    End Sub
    '
    '当ファイルの空欄格納ルーチン
    Private Sub AxisScaleDraw(ByRef gr As Graphics)
        '
        Dim font2 As New Font("ＭＳ ゴシック", ISizeNum)
        Dim str1 As String
        Dim k As Integer
        Dim x1, vstep, pstep, xdelta, ydelta, subx, vb As Single
        '******************************
        '
        x1 = ISizeNum / 9
        str1 = ""
        If ContCom.MeshX > 0 Then
            vstep = (ContCom.XaxisMax - ContCom.XaxisMin) / ContCom.MeshX
            pstep = (XGend - XGstart) / ContCom.MeshX
            'numeric of x-axis
            'ContDraw3Form
            '  -->ScaleMake
            ydelta = YGstart + x1 * 2
            subx = XGstart
            vb = ContCom.XaxisMin
            For k = 0 To ContCom.MeshX
                ScaleMake(vb, ContCom.Ksfx, str1)
                xdelta = subx - x1 * 2.5 * Len(str1)
                gr.DrawString(str1, font2, Brushes.Black, xdelta, ydelta)
                subx = subx + pstep
                ' The last tick takes XaxisMax directly, so repeated addition of vstep cannot
                ' drift.
                If k < ContCom.MeshX - 1 Then
                    vb = vb + vstep
                Else
                    vb = ContCom.XaxisMax
                End If
            Next k
        End If
        If ContCom.MeshY > 0 Then
            vstep = (ContCom.YaxisMax - ContCom.YaxisMin) / ContCom.MeshY
            pstep = (YGstart - YGend) / ContCom.MeshY
            'numeric of y-axis change
            ydelta = YGstart - x1 * 10
            vb = ContCom.YaxisMin
            For k = 0 To ContCom.MeshY
                'ContDraw3Form
                '  -->ScaleMake
                ScaleMake(vb, ContCom.Ksfy, str1)
                xdelta = XGstart - x1 * ContCom.CYfigure * 8 * Len(str1)
                gr.DrawString(str1, font2, Brushes.Black, xdelta, ydelta)
                ydelta = ydelta - pstep
                If k < ContCom.MeshY - 1 Then
                    vb = vb + vstep
                Else
                    vb = ContCom.YaxisMax
                End If
            Next k
        End If
        font2.Dispose()
        '
    End Sub
    '
    'PrintDocument1_PrintPage    印刷
    '------------------------------------------------------------------------------------------------
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '
        Dim gr As Graphics
        gr = e.Graphics
        ' Units of 1/100 inch set as scaled points, since Mono's printer graphics place text in
        ' points under the default Display unit.
        gr.PageUnit = GraphicsUnit.Point
        gr.ScaleTransform(0.72, 0.72)
        '
        Dim font2 As New Font("ＭＳ ゴシック", 12) : Dim brush As Brush = New SolidBrush(Color.Black)
        gr.DrawString(ContCom.Title, font2, brush, 20, 20)
        Dim yd As Integer = 40
        ' The screen plot area is saved and replaced with a fixed page box from 60 to 580 across
        ' and 100 to 470 down. Kprinter = 1 makes DrawExecute use Cfix = 1, and both are restored
        ' after drawing so the screen layout is unaffected.
        Dim xd1, xu1, yl1, yu1, xd2, xu2, yl2, yu2 As Single
        xd1 = ContCom.Xlower
        xu1 = ContCom.Xupper
        yl1 = ContCom.Ylower
        yu1 = ContCom.Yupper
        xd2 = 60
        xu2 = xd2 + 720 - 200
        yl2 = yd + 60
        yu2 = yl2 + 450 - 80
        ContCom.Xlower = xd2
        ContCom.Xupper = xu2
        ContCom.Ylower = yl2
        ContCom.Yupper = yu2
        ContCom.Kprinter = 1
        '
        'PrintPage
        '  -->DrawExe
        DrawExecute(gr)
        '
        ContCom.Kprinter = 0
        ContCom.Xlower = xd1
        ContCom.Xupper = xu1
        ContCom.Ylower = yl1
        ContCom.Yupper = yu1
        '
    End Sub
    '------------------------------------------------------------------------------------------------
    'ContDraw3_Load   初期入力読み込み,図化
    '------------------------------------------------------------------------------------------------
    Private Sub ContDraw3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ContDraw3Form
        '  -->ContAnaForm
        KdrawElem = New Integer(ContCom.Nelem) {}
        Zstd = New Single(ContCom.MeshZ) {}
        Kstd = New Integer(ContCom.MeshZ) {}
        'ContDraw3Form
        '  -->ContAnaForm
        Label1.Text = ContCom.Title
        ISizeName = 11 '<図中<座標軸名称>文字>
        TextBox1.Text = Str(ISizeName)
        ISizeNum = 9 '<目盛り数値>文字ポイント
        TextBox2.Text = Str(ISizeNum)
        ' Line mode hides the group box and turns the grid on; fill mode shows it, turns the grid
        ' off and selects RadioButton1.
        If ContCom.Kcolorfill = 0 Then
            GroupBox1.Visible = False
            GroupBox1.Enabled = False
            Kgrad = 1
        Else
            GroupBox1.Visible = True
            GroupBox1.Enabled = True
            Kgrad = 0
            RadioButton1.Checked = True
        End If
        '
        '******<screen-form setting>*****
        'ContDraw3Form
        '  -->
        If ContCom.Kscreen = 0 Then
            Me.DesktopBounds = Screen.PrimaryScreen.WorkingArea 'コンピュータの表示可能領域
            PictureBox1.Size = New System.Drawing.Size(Me.ClientSize.Width - 144, Me.ClientSize.Height - 104)
        Else
            SetDesktopBounds(0, 0, 880, 592)
            PictureBox1.Size = New System.Drawing.Size(720, 450)
        End If
        '
        '******<drawing element search>*****
        ElemSearch()
        '
        '******<draw-element>*****
        'ContDraw3Form
        '  -->PaintExe
        PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = PicImage
        Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
        DrawAreaSet()
        gr.Clear(Color.White)
        'ContDraw3Form
        '  -->PaintExe
        DrawExecute(gr) 'let's draw
        DrawRatio = 1
        ' Resize redraws are allowed from this point on.
        InitFlag = 1
        gr.Dispose()
        'End
        '
    End Sub
    '------------------------------------------------------------------------------------------------
    'ContDraw3_ResizeEnd       再描画
    '------------------------------------------------------------------------------------------------
    Private Sub ContDraw3_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        '
        If InitFlag > 0 Then
            ' Enforce a minimum window size of 880 by 592 before resizing the picture box and
            ' redrawing.
            If Me.Width < 880 Then
                Me.Width = 880
            End If
            If Me.Height < 592 Then
                Me.Height = 592
            End If
            'ContDraw3Form
            '  -->PaintExe
            PictureBox1.Size = New System.Drawing.Size(Me.ClientSize.Width - 144, Me.ClientSize.Height - 104)
            PicImage.Dispose()
            PicImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            PictureBox1.Image = PicImage
            Dim gr As Graphics = Graphics.FromImage(PictureBox1.Image)
            DrawAreaSet()
            gr.Clear(Color.White)
            'ContDraw3Form
            '  -->PaintExe
            DrawExecute(gr)
            DrawRatio = 1
            Xmove = 0
            Ymove = 0
            gr.Dispose()
        End If
        'End
        '
    End Sub
    '------------------------------------------------------------------------------------------------
    'PictureBox1_MouseDown
    '------------------------------------------------------------------------------------------------
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' A press inside the picture box starts a drag; both the start and last positions are set
        ' to the press point.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                Xm0 = e.X
                Ym0 = e.Y
                Xm1 = e.X
                Ym1 = e.Y
            End If
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    'PictureBox1_MouseEnter
    '------------------------------------------------------------------------------------------------
    Private Sub PictureBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        PictureBox1.Select()
    End Sub
    '------------------------------------------------------------------------------------------------
    'PictureBox1_MouseMove
    '------------------------------------------------------------------------------------------------
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim kdist As Integer = 5
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Repaint only when the pointer has moved more than 5 units from both the drag start
            ' and the last accepted point, which limits redraw work during a drag.
            If (Math.Abs(e.X - Xm0) > kdist Or Math.Abs(e.Y - Ym0) > kdist) And _
               (Math.Abs(e.X - Xm1) > kdist Or Math.Abs(e.Y - Ym1) > kdist) Then
                If e.X > 0 And e.Y > 0 And e.X < PictureBox1.Width And e.Y < PictureBox1.Height Then
                    Xm1 = e.X
                    Ym1 = e.Y
                    ' The displayed offset is the committed pan plus the current drag distance;
                    ' the image is painted directly onto the control and PicImage itself is not
                    ' changed.
                    Dim x As Single = Xmove + Xm1 - Xm0
                    Dim y As Single = Ymove + Ym1 - Ym0
                    Dim gr As Graphics = PictureBox1.CreateGraphics
                    Dim w As Integer = DrawRatio * PicImage.Width
                    Dim h As Integer = DrawRatio * PicImage.Height
                    gr.Clear(Color.White)
                    gr.DrawImage(PicImage, x, y, w, h)
                    gr.Dispose()
                    'End
                End If
            End If
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    'PictureBox1_MouseUp
    '------------------------------------------------------------------------------------------------
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        ' Commit the drag distance up to the last accepted point into the pan offset.
        Xmove = Xmove + Xm1 - Xm0
        Ymove = Ymove + Ym1 - Ym0
    End Sub
    '------------------------------------------------------------------------------------------------
    'PictureBox1_MouseWheel
    '------------------------------------------------------------------------------------------------
    Private Sub PictureBox1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        Dim xn, yn, w, h As Integer
        Dim Rate As Single
        If e.Delta <> 0 Then
            ' xn and yn are the cursor position relative to the image origin; the origin is
            ' recomputed so that the same image point stays under the cursor after zooming.
            ' Example: cursor x 300, offset 0 and a 1.1 step give a new offset of -30.
            xn = e.X - Xmove
            yn = e.Y - Ymove
            Dim gr As Graphics = PictureBox1.CreateGraphics
            If e.Delta > 0 Then
                Rate = 1.1
            Else
                Rate = 0.9
            End If
            DrawRatio = Rate * DrawRatio
            Xmove = e.X - Rate * xn
            Ymove = e.Y - Rate * yn
            w = DrawRatio * PicImage.Width
            h = DrawRatio * PicImage.Height
            gr.Clear(Color.White)
            gr.DrawImage(PicImage, Xmove, Ymove, w, h)
            gr.Dispose()
        End If
    End Sub 'PictureBox1_MouseWheel
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        ' The grid setting changes only for the next full redraw.
        If Kgrad > 0 Then Kgrad = 0
    End Sub
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        ' Turns the grid on for the next full redraw.
        If Kgrad = 0 Then Kgrad = 1
    End Sub
End Class 'ContDraw3
