' Builds a constrained Delaunay triangle mesh for a map region and shows it on the form.
' Eenter_Click reads sizes from the text boxes, allocates every working array and works out the
' node totals and scales; Trimesh_Boundary_Click must run after it. Trimesh_Boundary_Click seeds
' one enclosing triangle with SuperTriangle, lays in the outer and inner boundaries with
' BoundaryGen, and adds interior and extra nodes with Delaunay. The routines share form fields: VV
' holds three node numbers per triangle, AD the triangle across each side, areaNo a region per
' triangle, nei and jnb the triangles around each node, and adres a node's position on the current
' boundary. Delaunay closes the form on error, and callers stop once IsDisposed is true.
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        g = PictureBox1.CreateGraphics
        tb_command.Text = "Delaunay三角形網格自動生成  "

    End Sub


    Private Sub Eenter_Click(sender As Object, e As EventArgs) Handles Eenter.Click
        ' The old image is disposed before the new one is loaded, so repeated clicks do not keep
        ' earlier bitmaps alive.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Image.FromFile(Fname.Text)
        Mapname = Map.Text
        Dirname = Folder.Text

        ' Integer.Parse throws on a blank or non-numeric box, which ends the handler before any
        ' array is sized.
        maxlayoutline = Integer.Parse(tb_maxlayoutline.Text)
        Maxnode = Integer.Parse(tb_MaxNode.Text)
        Maxbound = Integer.Parse(tb_Maxbound.Text)
        Maxcounterline = Integer.Parse(tb_maxCounterline.Text)
        MaxPointN = Integer.Parse(tb_MaxPointN.Text)
        MaxcounterN = Integer.Parse(tb_MaxcounterN.Text)
        MaxAll = Integer.Parse(tb_maxall.Text)
        kcm = Integer.Parse(tb_kcm.Text)
        lte = Integer.Parse(tb_lte.Text)
        '------------------宣告變數起始----------------------------
        ReDim x_innNode(Maxbound), y_innNode(Maxbound), z_innNode(Maxbound), innerNodeNo(Maxbound)
        ReDim x_point(MaxPointN), y_point(MaxPointN), z_point(MaxPointN)
        ReDim pointNo(MaxPointN)

        ReDim outerbound(Maxbound)

        ReDim innerboundNo(maxlayoutline, MaxcounterN), innerboundN(maxlayoutline)
        ReDim outerboundNo(Maxbound)
        ReDim layout_dki(maxlayoutline), contour_dki(MaxcounterN)
        ReDim quaydepth_dki(maxlayoutline), innerbound_dki(maxlayoutline)
        ReDim x_layout(maxlayoutline, Maxbound), y_layout(maxlayoutline, Maxbound), z_layout(maxlayoutline, Maxbound)
        ReDim x_contour(Maxcounterline, MaxcounterN), y_contour(Maxcounterline, MaxcounterN), z_contour(Maxcounterline, MaxcounterN)
        ReDim x_innBound(maxlayoutline, Maxbound), y_innBound(maxlayoutline, Maxbound), z_innBound(maxlayoutline, Maxbound)
        ReDim x_outBound(Maxbound), y_outBound(Maxbound), z_outBound(Maxbound)
        ReDim x_quaydepth(maxlayoutline, Maxbound), y_quaydepth(maxlayoutline, Maxbound), z_quaydepth(maxlayoutline, Maxbound)
        ReDim x(MaxAll), y(MaxAll), z(MaxAll)
        NODE = 0
        NELM = 0
        xc = 0
        yc = 0
        TerrianGenData()
        NodeGenData()
        tb_Ny.Text = Ny
        tb_Nx.Text = Nx
        tb_layoutline.Text = layoutline
        ' nin counts inner boundaries, one fewer than layoutline; inner boundary i takes its node
        ' count from quaydepth_dki(i + 1), so entry 1 is skipped.
        nin = layoutline - 1
        tb_nin.Text = nin
        If nin = 0 Then GoTo L1
        For i = 1 To nin
            innerbound_dki(i) = quaydepth_dki(i + 1)
        Next

L1: boundtotalN = outerboundN + innboundtotalN
        innertotalN = innerNodeN + pointN
        totalN = boundtotalN + innertotalN
        ' Xscale and xkgein are reciprocals, converting between the x_length and crtx units in
        ' each direction; the y pair works the same way.
        Xscale = crtx / x_length
        Yscale = crty / y_length
        xkgein = x_length / crtx
        ykgein = y_length / crty
        GridY.Text = Ny
        GridX.Text = Nx
        ' Ny and Nx count grid lines, so the spacing divides by one fewer: crty = 300 and Ny = 31
        ' give dy = 10, while a count of 1 makes the divisor zero.
        dy = crty / (Ny - 1)
        dx = crtx / (Nx - 1)
        ds = Sqrt(dx * dx + dy * dy)

        tb_outboundN.Text = outerboundN
        tb_innboundN.Text = innboundtotalN
        tb_innerNodeN.Text = innerNodeN
        tb_point.Text = pointN
        tb_totalN.Text = totalN
        ' With totalN nodes plus three super-triangle corners, a triangulation whose hull is the
        ' super triangle has 2(totalN + 3) − 5 = 2·totalN + 1 triangles, so NT21 bounds every
        ' per-triangle array; totalN = 100 gives 201.
        NT21 = (2 * totalN) + 1
        ked = NT21
        ReDim VV(NT21, 3)
        ReDim AD(NT21, 3)
        ReDim mVV(NT21, 4)
        ReDim ihen(2 * lte + 1, 2)
        ReDim id(NT21), nei(NT21, kcm), fix(totalN)
        ReDim areaNo(NT21)
        ReDim iena(lte, 3), ienb(lte, 3), enb(lte, 3), jeea(lte, 3), jeeb(lte, 3)
        ReDim nsra(lte + 2), nsrb(lte + 2)
        ReDim jhen(2 * lte + 1), iad(2 * lte + 1)
        ReDim ien(lte, 3), jee(lte, 3)
        ReDim jstack(lte + 2)
        ReDim jnb(NT21), fix(totalN), nedg(NT21), kstack(NT21), stack(totalN)
        ReDim kv(NT21), ibr(NT21)

        ReDim adres(totalN + 3), mapp(NT21), area(totalN + 3), angl(NT21)
        ReDim list(totalN)

        tb_command1.Text = "確定基本資料"
    End Sub
    Private Sub Bt_SurfaceOrBed_Click(sender As Object, e As EventArgs) Handles Bt_SurfaceOrBed.Click
        str = InputBox("平面為自由水面或海底面", "自由水面：1 ，海底面：2")
        If str = "" Or Len(Trim(str)) = 0 Then
            ' Answering No continues, Val gives 0, and neither mode is chosen.
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        End If
        ' Any answer other than 1 or 2 leaves the command text unchanged, though SurfaceOrBed
        ' still takes its Val.
        SurfaceOrBed = Val(str)
        If SurfaceOrBed = 1 Then tb_command1.Text = "選定自由水面"
        If SurfaceOrBed = 2 Then tb_command1.Text = "選定海底"

    End Sub

    ''' <summary>
    ''' Clears the triangle and node-neighbour tables, rescales every node into the unit square, and
    ''' seeds the mesh with one triangle around them all.
    ''' </summary>
    Private Sub SuperTriangle()
        NodeGenData()
        For i = 1 To kbd + 1
        Next
        For i = 1 To NT21
            areaNo(i) = 0
            For j = 1 To 3
                VV(i, j) = 0
                AD(i, j) = 0
            Next j
        Next i

        For i = 1 To totalN
            jnb(i) = 0
            For j = 1 To kcm
                nei(i, j) = 0
            Next j
        Next i

        For i = 1 To totalN
            fix(i) = 0
        Next i

        xmin = x(1) : xmax = xmin : ymin = y(1) : ymax = ymin
        For i = 2 To totalN
            If x(i) < xmin Then
                xmin = x(i)
            End If
            If x(i) > xmax Then xmax = x(i)
            If y(i) < ymin Then
                ymin = y(i)
            End If
            If y(i) > ymax Then ymax = y(i)
        Next i
        ' Both axes are divided by the larger extent, which keeps the aspect ratio: a 400 by 200
        ' box maps to x in 0–1 and y in 0–0.5. The nodes must not all share one point.
        rax = xmax - xmin
        ray = ymax - ymin
        dmax = rax
        If ray > dmax Then dmax = ray

        For i = 1 To totalN
            x(i) = (x(i) - xmin) / dmax
            y(i) = (y(i) - ymin) / dmax
        Next i

        ' The super-triangle corners take the three node numbers just past the real nodes.
        v1 = totalN + 1
        v2 = totalN + 2
        v3 = totalN + 3

        ' Triangle 1 has no neighbours (AD all 0) and region 1; every later triangle takes the
        ' region of the triangle it splits.
        NELM = 1
        VV(NELM, 1) = v1 : VV(NELM, 2) = v2 : VV(NELM, 3) = v3
        AD(NELM, 1) = 0 : AD(NELM, 2) = 0 : AD(NELM, 3) = 0 : areaNo(NELM) = 1
        ' These corners enclose the unit square: at y = 1 the left side sits near x = −0.37 and
        ' the right side near x = 1.37.
        x(v1) = -1.23 : y(v1) = -0.5
        x(v2) = 2.23 : y(v2) = -0.5
        x(v3) = 0.5 : y(v3) = 2.5


        ' Each line is x, y, z and the node number, with the scaled x and y and the three corners
        ' included.
        fname6 = Mapname & ".xyzNormal"
        FileOpen(6, fname6, OpenMode.Output)
        For i = 1 To totalN + 3
            PrintLine(6, x(i) & "," & y(i) & "," & z(i) & "," & i)
        Next
        FileClose(6)
    End Sub
    ''' <summary>
    ''' Inserts node p into region jz. It splits the triangle holding p into three, then flips edges
    ''' facing p while Swap returns 1. An edge joining nodes next to each other on the current
    ''' boundary is never flipped.
    ''' </summary>
    Private Sub Delaunay(jz As Integer, p As Integer)
        topstack = 0 : maxstk = totalN
        xp = x(p) : yp = y(p)
        ' If the triangle holding the point lies in another region, the insertion stops and the
        ' form is closed.
        it = Locate(xp, yp)
        If areaNo(it) <> jz Then
            tb_command1.Text = "發生錯誤中止執行Delaunay  areaNo(it) <> jz"
            Me.Close()
            Exit Sub
        End If
        ia = AD(it, 1) : ib = AD(it, 2) : ic = AD(it, 3)
        v1 = VV(it, 1) : v2 = VV(it, 2) : v3 = VV(it, 3)
        ' AD(t, k) is the triangle across the side from VV(t, k) to VV(t, k Mod 3 + 1), or 0 for
        ' none. Each child keeps p first, so its second side is an old outer edge: it = (p,v1,v2)
        ' faces ia, NELM+1 = (p,v2,v3) faces ib, NELM+2 = (p,v3,v1) faces ic.
        VV(it, 1) = p : VV(it, 2) = v1 : VV(it, 3) = v2
        AD(it, 1) = NELM + 2 : AD(it, 2) = ia : AD(it, 3) = NELM + 1
        NELM += 1 : areaNo(NELM) = jz
        VV(NELM, 1) = p : VV(NELM, 2) = v2 : VV(NELM, 3) = v3
        AD(NELM, 1) = it : AD(NELM, 2) = ib : AD(NELM, 3) = NELM + 1
        NELM += 1 : areaNo(NELM) = jz
        VV(NELM, 1) = p : VV(NELM, 2) = v3 : VV(NELM, 3) = v1
        AD(NELM, 1) = NELM - 1 : AD(NELM, 2) = ic : AD(NELM, 3) = it
        ' v1 and v2 stay in it and each gains one new triangle; v3 leaves it, so its nei entry for
        ' it is rewritten to NELM-1 before NELM is added.
        Incr(v1, NELM)
        Incr(v2, NELM - 1)
        If v3 <= totalN Then
            iNeibor = Neibor(v3, it)
            nei(v3, iNeibor) = NELM - 1
        End If
        Incr(v3, NELM)

        jnb(p) = 3
        nei(p, 1) = it : nei(p, 2) = NELM - 1 : nei(p, 3) = NELM
        If ia <> 0 Then
            ' An edge is pushed unless both ends hold adjacent boundary positions: positions 4 and
            ' 5 give ms = 20, df = 1 and no push, while 4 and 0 give ms = 0 and a push. ia keeps
            ' it as its neighbour, so only ib and ic are redirected.
            ms = adres(v1) * adres(v2)
            df = Math.Abs(adres(v1) - adres(v2))
            If areaNo(ia) = jz And (ms = 0 Or df <> 1) Then
                topstack += 1
                stack(topstack) = Push(it)
            End If
        End If
        If ib <> 0 Then
            iedge = Edge(ib, it)
            AD(ib, iedge) = NELM - 1
            ms = adres(v2) * adres(v3)
            df = Math.Abs(adres(v2) - adres(v3))
            If areaNo(ib) = jz And (ms = 0 Or df <> 1) Then
                topstack += 1
                stack(topstack) = Push(NELM - 1)
            End If
        End If
        If ic <> 0 Then
            iedge = Edge(ic, it)
            AD(ic, iedge) = NELM
            ms = adres(v3) * adres(v1)
            df = Math.Abs(adres(v3) - adres(v1))
            If areaNo(ic) = jz And (ms = 0 Or df <> 1) Then
                topstack += 1
                stack(topstack) = Push(NELM)
            End If
        End If
        ' Every triangle on the stack has p first, so AD(il, 2) is the neighbour across the edge
        ' opposite p.
        Do While topstack > 0
            il = stack(topstack)
            topstack -= 1
            ir = AD(il, 2)
            ' erL is the side of ir shared with il, and erA and erB follow it round; erL = 3 gives
            ' erA = 1 and erB = 2, so v3 is ir's node opposite that side.
            erL = Edge(ir, il) : erA = erL Mod 3 + 1 : erB = erA Mod 3 + 1
            v1 = VV(ir, erL) : v2 = VV(ir, erA) : v3 = VV(ir, erB)
            iswap = Swap(x(v1), y(v1), x(v2), y(v2), x(v3), y(v3), xp, yp)
            If iswap = 1 Then
                ia = AD(ir, erA) : ib = AD(ir, erB) : ic = AD(il, 3)
                ' The flip replaces the diagonal v1–v2 with p–v3: il becomes (p,v2,v3) facing ia,
                ' and ir becomes (p,v3,v1) facing ib, with ic across v1–p.
                VV(il, 3) = v3
                AD(il, 2) = ia : AD(il, 3) = ir
                VV(ir, 1) = p : VV(ir, 2) = v3 : VV(ir, 3) = v1
                AD(ir, 1) = il : AD(ir, 2) = ib : AD(ir, 3) = ic
                ' v1 leaves il and v2 leaves ir, while p joins ir and v3 joins il.
                Decr(v1, il)
                Decr(v2, ir)
                Incr(p, ir)
                Incr(v3, il)

                ' ia used to face ir and ic used to face il, so both are redirected; ib still
                ' faces ir. Only the two new sides opposite p are queued.
                If ia <> 0 Then
                    iedge = Edge(ia, ir)
                    AD(ia, iedge) = il
                    ms = adres(v2) * adres(v3)
                    df = Math.Abs(adres(v2) - adres(v3))
                    If areaNo(ia) = jz And (ms = 0 Or df <> 1) Then
                        topstack += 1
                        stack(topstack) = Push(il)
                    End If
                End If
                If ib <> 0 Then
                    ms = adres(v3) * adres(v1)
                    df = Math.Abs(adres(v3) - adres(v1))
                    If areaNo(ib) = jz And (ms = 0 Or df <> 1) Then
                        topstack += 1
                        stack(topstack) = Push(ir)
                    End If
                End If
                If ic <> 0 Then
                    iedge = Edge(ic, il)
                    AD(ic, iedge) = ir
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Runs the whole mesh build in order: super triangle, outer boundary, each inner boundary,
    ''' interior nodes, then extra points.
    ''' </summary>
    Private Sub Trimesh_Boundary_Click(sender As Object, e As EventArgs) Handles Trimesh_Boundary.Click
        SuperTriangle()
        tb_command1.Text = "完成超級三角形"


        jz = areaNo(1)
        nq = outerboundN
        For jj = 1 To outerboundN
            list(jj) = outerboundNo(jj)
        Next
        BoundaryGen(jz, nq)
        ' A routine that failed has closed the form, and the mesh is no longer fit to work on.
        If IsDisposed Then Exit Sub
        tb_command1.Text = "完成外領域邊界"
        For kk = 1 To NELM
            If areaNo(kk) = jz Then
                ma = adres(VV(kk, 1))
                mb = adres(VV(kk, 2))
                mc = adres(VV(kk, 3))
                ' mp's sign gives the cyclic order of the three boundary positions: 1,2,3 in node
                ' order give 1·1·(−2) = −2, and 3,2,1 give (−1)(−1)·2 = 2. Triangles with all
                ' three nodes on the outer boundary and mp > 0 get region 0, while a triangle
                ' touching any other node (ms = 0) keeps its region.
                ms = ma * mb * mc
                mp = (mb - ma) * (mc - mb) * (ma - mc)
                If ms <> 0 And 0 < mp Then areaNo(kk) = 0
            End If
        Next
        If nin = 0 Then GoTo L13
        For m As Integer = 1 To nin
            ' Inner boundary m uses the next innerbound_dki(m) node numbers after NODE, so its
            ' nodes must follow the ones already inserted.
            nq = innerbound_dki(m)
            For jj = 1 To innerbound_dki(m)
                list(jj) = NODE + jj
            Next

            istart = list(1)
            xs = x(istart) : ys = y(istart)
            ' The boundary joins the region of the triangle holding its first node.
            it = Locate(xs, ys)
            jz = areaNo(it)
            str = CStr(m)
            BoundaryGen(jz, nq)
            If IsDisposed Then Exit Sub
            tb_command1.Text = "完成內領域邊界"

            ' On inner boundaries the opposite order, mp < 0, gets region 0.
            For kk = 1 To NELM
                If areaNo(kk) = jz Then
                    ma = adres(VV(kk, 1))
                    mb = adres(VV(kk, 2))
                    mc = adres(VV(kk, 3))
                    ms = ma * mb * mc
                    mp = (mb - ma) * (mc - mb) * (ma - mc)
                    If ms <> 0 And mp < 0 Then areaNo(kk) = 0
                End If
            Next
        Next
L13:
        If innerNodeN = 0 Then GoTo L14
        ' NODE is set to the number of boundary nodes, so interior nodes are counted straight
        ' after them.
        tmp = 0 : For i As Integer = 1 To nin : tmp += innerbound_dki(i) : Next
        NODE = outerboundN + tmp
        For k As Integer = 1 To innerNodeN
            NODE += 1
            xa = x(NODE) : ya = y(NODE)
            it = Locate(xa, ya)
            jz = areaNo(it)
            Delaunay(jz, NODE)
            If IsDisposed Then Exit Sub
        Next
        tb_command1.Text = "完成綱格點"

L14:    If pointN = 0 Then GoTo L15
        For k As Integer = 1 To pointN
            NODE += 1
            xa = x(NODE) : ya = y(NODE)
            it = Locate(xa, ya)
            jz = areaNo(it)
            Delaunay(jz, NODE)
            If IsDisposed Then Exit Sub
        Next
        tb_command1.Text = "完成加強點"
' adres is cleared so the last boundary's positions no longer block flips, and every node inserted
' so far is marked in fix.
L15:    For ii = 1 To totalN + 3 : adres(ii) = 0 : Next

        For ii = 1 To NODE
            fix(ii) = 1
        Next

        tb_command1.Text = "完成邊界Delaunay三角形分割"

    End Sub

    ''' <summary>
    ''' Makes each pair of neighbouring nodes in list(1..np) an edge of region jz, inserting any
    ''' node not yet in the mesh first.
    ''' </summary>
    Private Sub BoundaryGen(jz As Integer, np As Integer)
        inp = NODE
        For i As Integer = 1 To totalN + 3
            adres(i) = 0
        Next
        ' adres holds each node's position on this boundary, 1 to np, or 0 for every other node.
        For i As Integer = 1 To np
            adres(list(i)) = i
        Next

        js = list(1)
        ' A node counts as inserted when its number is at most NODE, and each insertion raises
        ' NODE by one, so the list must number new nodes NODE+1, NODE+2 and so on.
        If NODE < js Then
            inp += 1 : NODE = inp : Delaunay(jz, js)
        End If
        For i As Integer = 1 To np
            ' A routine that failed has closed the form, so the boundary is not built further.
            If IsDisposed Then Exit Sub
            ' i Mod np + 1 wraps the last pair: np = 5 and i = 5 give p = list(1).
            p = list(i Mod np + 1)
            q = list(i)
            If p > NODE Then
                inp += 1 : NODE = inp : Delaunay(jz, p)
            End If

            ' The edge q–p already exists if p is a node of any triangle listed around q, and then
            ' Search and Polygon are skipped.
            For j = 1 To jnb(q)
                For k = 1 To 3
                    If VV(nei(q, j), k) = p Then GoTo L12
                Next k
            Next j

            Call Search()
            If IsDisposed Then Exit Sub
            Call Polygon()
L12:
        Next i

    End Sub

End Class
