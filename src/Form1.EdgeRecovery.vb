' Recovers a required edge p–q in a triangular mesh, then removes, draws and saves elements.
' Search spreads breadth-first from the elements around q across crossable edges until it meets an
' element holding p. It then backtracks, storing the chain of crossed elements in kv. Polygon
' either flips the shared edge of a two-element chain, or cuts the chain out, gets the vertex
' chains on both sides of p–q from Pick, re-triangulates each side with Subdiv and writes the
' triangles back into the same element slots. Polygon relies on v and kv left by Search, and every
' routine reports failure by writing a message and closing the form.
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Runs a breadth-first search over elements of area jz. ibr holds each reached element's visit
    ''' number, ring elements of q getting 1..jnb(q), and stack serves as a first-in first-out
    ''' queue.
    ''' </summary>
    Private Sub Search()
        Dim i As Integer
        ' kv and ibr are cleared over all NELM elements so marks from an earlier edge cannot leak
        ' into this search.
        v = 0
        mstk = 0
        nbr = 0

        For i = 1 To NELM
            kv(i) = 0
            ibr(i) = 0
        Next
        For i = 1 To totalN
            stack(i) = 0
        Next

        ' Ring elements are numbered first, so any ibr value up to jnb(q) later identifies the
        ' ring and stops the backtrack.
        For i = 1 To jnb(q)
            nbr = nbr + 1
            ibr(nei(q, i)) = nbr
        Next

        For i = 1 To jnb(q)
            ielm = nei(q, i)

            ' j is q's local position and ja, jb are the next two positions, so edge ja→jb lies
            ' opposite q and AD(ielm, ja) is the element across it; e.g. j = 3 gives ja = 1, jb =
            ' 2.
            j = Vert(ielm, q)
            ja = j Mod 3 + 1
            jb = ja Mod 3 + 1
            ia = VV(ielm, ja)
            ib = VV(ielm, jb)

            ' An edge is crossable unless both ends have nonzero adres values exactly one apart;
            ' e.g. adres 4 and 5 block, while 4 and 0 or 4 and 7 do not.
            df = Math.Abs(adres(ia) - adres(ib))
            ms = adres(ia) * adres(ib)

            If (df <> 1 Or ms = 0) Then
                jelm = AD(ielm, ja)

                If (jelm <> 0 And areaNo(jelm) = jz) Then
                    nbr = nbr + 1
                    ibr(jelm) = nbr

                    ' An element containing p ends the search at once and jumps to the backtrack
                    ' with jelm set to it.
                    If (VV(jelm, 1) = p Or VV(jelm, 2) = p Or VV(jelm, 3) = p) Then GoTo 3
                    mstk = mstk + 1
                    stack(mstk) = jelm
                End If
            End If

        Next


2:      If (mstk = 0) Then
            ' An empty queue means p cannot be reached without crossing a blocked edge or leaving
            ' area jz, so the search reports failure and closes the form.
            tb_command1.Text = "發生錯誤中止執行Search"
            Me.Close()
            Exit Sub
        End If

        ' Taking the front and shifting the rest down keeps the queue first-in first-out, so visit
        ' numbers never decrease with distance from q.
        ielm = stack(1)
        mstk = mstk - 1

        For i = 1 To mstk
            stack(i) = stack(i + 1)
        Next

        stack(mstk + 1) = 0

        For j = 1 To 3
            ja = j Mod 3 + 1
            ia = VV(ielm, j)
            ib = VV(ielm, ja)

            df = Math.Abs(adres(ia) - adres(ib))
            ms = adres(ia) * adres(ib)

            If (df <> 1 Or ms = 0) Then
                jelm = AD(ielm, j)

                ' Unlike the first pass, already numbered elements are skipped here, so each
                ' element is queued at most once.
                If Not (jelm = 0 Or ibr(jelm) <> 0 Or areaNo(jelm) <> jz) Then
                    nbr = nbr + 1
                    ibr(jelm) = nbr

                    If (VV(jelm, 1) = p Or VV(jelm, 2) = p Or VV(jelm, 3) = p) Then GoTo 3
                    mstk = mstk + 1
                    stack(mstk) = jelm
                End If
            End If

        Next

        GoTo 2

3:      v = v + 1
        ' Each backtrack step records the current element. The step ends the walk once it reaches
        ' a ring element of q, leaving kv(1) as the element holding p and kv(v) as the one
        ' touching q.
        kv(v) = jelm
        If (ibr(jelm) <= jnb(q)) Then Exit Sub

        ' min starts at NT21 + 1 and drops to the smallest ibr among visited neighbours across
        ' crossable edges. The earliest-reached neighbour is the next step back toward q.
        min = NT21 + 1

        For j = 1 To 3

            jr = AD(jelm, j)

            If (jr <> 0 And ibr(jr) <> 0) Then
                ja = j Mod 3 + 1
                ia = VV(jelm, j)
                ib = VV(jelm, ja)

                df = Math.Abs(adres(ia) - adres(ib))
                ms = adres(ia) * adres(ib)

                If (df <> 1 Or ms = 0) Then
                    If (ibr(jr) < min) Then
                        kelm = jr
                        min = ibr(jr)
                    End If
                End If
            End If

        Next

        ' No visited crossable neighbour means the chain cannot be continued, so the search
        ' reports and closes.
        If (min = NT21 + 1) Then
            tb_command1.Text = "發生錯誤中止執行Search"
            Me.Close()
            Exit Sub
        End If

        jelm = kelm
        GoTo 3
    End Sub
    ''' <summary>
    ''' Replaces the chain kv(1..v) with triangles that have p–q as an edge, reusing the same
    ''' element numbers and restoring AD and the per-vertex lists.
    ''' </summary>
    Private Sub Polygon()


        ' With two elements a single flip suffices. ia and ja are the shared edge's local indices,
        ' so position ia Mod 3 + 1 in kv(1) becomes q and kv(2) likewise gets p. The outer
        ' neighbours ir and jr are read before anything is overwritten.
        If v = 2 Then

            ia = Edge(kv(1), kv(2))
            ja = Edge(kv(2), kv(1))
            ir = AD(kv(1), ia Mod 3 + 1)
            jr = AD(kv(2), ja Mod 3 + 1)
            VV(kv(1), ia Mod 3 + 1) = q
            AD(kv(1), ia) = jr
            AD(kv(1), ia Mod 3 + 1) = kv(2)
            VV(kv(2), ja Mod 3 + 1) = p
            AD(kv(2), ja) = ir
            AD(kv(2), ja Mod 3 + 1) = kv(1)

            ' The outer neighbours have changed sides, so each back-pointer that faced the old
            ' element is redirected to the other one.
            If (ir <> 0) Then
                iedge = Edge(ir, kv(1))
                AD(ir, iedge) = kv(2)
            End If
            If (jr <> 0) Then
                iedge = Edge(jr, kv(2))
                AD(jr, iedge) = kv(1)
            End If

            ' v1 and v2 are the ends of the old shared edge and now each lie in only one of the
            ' pair, while q joins kv(1) and p joins kv(2).
            v1 = VV(kv(1), ia)
            v2 = VV(kv(2), ja)
            Decr(v1, kv(2))
            Decr(v2, kv(1))
            Incr(q, kv(1))
            Incr(p, kv(2))
        End If

        ' In the general case the chain is cut out as a cavity, and its two halves on either side
        ' of p–q are re-triangulated.
        If v <> 2 Then
            npa = 0
            npb = 0
            ltj = lte + 2
            lhn = 2 * lte + 1

            For i = 1 To ltj
                nsra(i) = 0
                nsrb(i) = 0
            Next

            ' mapp marks cavity elements with 1, so Pick can tell inner edges from the cavity
            ' border.
            For i = 1 To NELM
                mapp(i) = 0
            Next

            For i = 1 To v
                mapp(kv(i)) = 1
            Next

            ' Every cavity element is withdrawn from the lists of its three vertices here, and the
            ' matching Incr calls run after the new connectivity is written.
            For i = 1 To v
                ielm = kv(i)
                For j = 1 To 3
                    vx = VV(ielm, j)
                    Decr(vx, ielm)
                Next
            Next

            ' Pick may close the form without returning an error, hence the IsDisposed check.
            Pick()
            If IsDisposed Then Exit Sub

            ' Arrays are passed by reference even ByVal, so Subdiv consumes nsra and leaves
            ' results in the shared ien/jee. Side A is copied out before the second call
            ' overwrites them, and its jee values are local triangle numbers.
            Subdiv(npa, nsra, ien, jee)
            nta = nte

            For i = 1 To nta
                For j = 1 To 3
                    iena(i, j) = ien(i, j)
                    jeea(i, j) = jee(i, j)
                Next
            Next

            Subdiv(npb, nsrb, ien, jee)
            ntb = nte
            For i = 1 To ntb
                For j = 1 To 3
                    ienb(i, j) = ien(i, j)
                    jeeb(i, j) = jee(i, j)
                Next
            Next

            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If (v <> nta + ntb) Then
                ' Both halves together must yield exactly v triangles so every cavity slot is
                ' refilled and none is overrun.
                tb_command1.Text = "發生錯誤中止執行Polygon"
                Me.Close()
                Exit Sub
            End If
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            For i = 1 To v
                For j = 1 To 3
                    ' All cavity adjacency is cleared first, and links across the cavity border
                    ' are rebuilt by search further down.
                    AD(kv(i), j) = 0
                Next
            Next

            ' Side A fills slots kv(1..nta) and side B fills kv(nta+1..v), with local neighbour
            ' numbers mapped through kv at the same offset; e.g. a jeeb value of 2 becomes kv(nta
            ' + 2).
            For i = 1 To nta
                ielm = kv(i)
                For j = 1 To 3
                    VV(ielm, j) = iena(i, j)
                    If (jeea(i, j) <> 0) Then AD(ielm, j) = kv(jeea(i, j))
                Next
            Next

            For i = 1 To ntb
                ielm = kv(nta + i)
                For j = 1 To 3
                    VV(ielm, j) = ienb(i, j)
                    If (jeeb(i, j) <> 0) Then AD(ielm, j) = kv(nta + jeeb(i, j))
                Next
            Next

            ' The new elements are registered with their vertices so the nei scan below can find
            ' them.
            For i = 1 To v
                ielm = kv(i)
                For j = 1 To 3
                    vx = VV(ielm, j)
                    Incr(vx, ielm)
                Next
            Next

            For i = 1 To v
                ielm = kv(i)
                For j = 1 To 3
                    jelm = AD(ielm, j)
                    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    If (jelm = 0) Then
                        ' For an unmatched edge ips→ipg, a neighbour must run it as ipg→ips, so
                        ' only elements around ipg are scanned and the first match is linked both
                        ' ways. This also joins side A to side B along p–q, and an edge with no
                        ' match stays 0.
                        ips = VV(ielm, j)
                        ipg = VV(ielm, j Mod 3 + 1)

                        For k = 1 To jnb(ipg)
                            kelm = nei(ipg, k)
                            For ii = 1 To 3
                                va = VV(kelm, ii)
                                vb = VV(kelm, ii Mod 3 + 1)
                                If (va = ipg And vb = ips) Then
                                    AD(ielm, j) = kelm
                                    AD(kelm, ii) = ielm
                                    GoTo 111
                                End If
                            Next
                        Next
                    End If
111:            Next
            Next
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        End If

    End Sub
    ''' <summary>
    ''' Builds the cavity's two border chains: nsra runs from p to q walking kv forward, and nsrb
    ''' runs from q to p walking backward. At each element the walk follows the edge leaving the
    ''' last collected vertex, collecting the next vertex only when that edge faces no element or
    ''' one outside the cavity.
    ''' </summary>
    Private Sub Pick()

        npa = 1
        nsra(npa) = p
        vx = Vert(kv(1), p)
        npa = npa + 1
        nsra(npa) = VV(kv(1), vx Mod 3 + 1)

        For i = 2 To v - 1
            jvx = Vert(kv(i), nsra(npa))
            jelm = AD(kv(i), jvx)

            If (jelm = 0) Then
                npa = npa + 1
                nsra(npa) = VV(kv(i), jvx Mod 3 + 1)

            ElseIf (mapp(jelm) = 0) Then
                npa = npa + 1
                nsra(npa) = VV(kv(i), jvx Mod 3 + 1)
            End If

        Next

        npa = npa + 1
        nsra(npa) = q

        npb = 1
        nsrb(npb) = q
        vx = Vert(kv(v), q)
        npb = npb + 1
        nsrb(npb) = VV(kv(v), vx Mod 3 + 1)

        For i = v - 1 To 2 Step -1
            jvx = Vert(kv(i), nsrb(npb))
            jelm = AD(kv(i), jvx)

            If (jelm = 0) Then
                npb = npb + 1
                nsrb(npb) = VV(kv(i), jvx Mod 3 + 1)

            ElseIf (mapp(jelm) = 0) Then
                npb = npb + 1
                nsrb(npb) = VV(kv(i), jvx Mod 3 + 1)
            End If
        Next

        npb = npb + 1
        nsrb(npb) = p

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If (v <> npa + npb - 4) Then
            ' The chains share p and q, so the cavity has npa + npb - 2 corners and a
            ' triangulation without inner points has npa + npb - 4 triangles; e.g. v = 3 needs npa
            ' + npb = 7. The form is closed, but control still returns to Polygon.
            tb_command1.Text = "發生錯誤中止執行Pick"
            Me.Close()
        End If
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    End Sub
    ''' <summary>
    ''' Triangulates the closed polygon nsr(1..npl) by ear clipping into ien, then rebuilds
    ''' adjacency in jee and swaps diagonals where Swap returns 1. nte returns the triangle count.
    ''' </summary>
    Private Sub Subdiv(ByVal npl As Integer, ByVal nsr() As Integer, ByVal ien(,) As Integer, ByVal jee(,) As Integer)
        Dim i, j As Integer
        nte = 0
        nnpl = npl

        For i = 1 To lte
            For j = 1 To 3
                ien(i, j) = 0
                jee(i, j) = 0
            Next
        Next

21:     If (3 > nnpl) Then GoTo Lawson

        ' Each pass scans consecutive triples with ic wrapping to the start; e.g. nnpl = 4 and nbs
        ' = 3 give ic = nsr(1). Passes repeat until fewer than three vertices remain.
        nbs = 1
22:     If (nbs > nnpl - 1) Then GoTo 21
        ia = nsr(nbs)
        ib = nsr(nbs + 1)
        ic = nsr((nbs + 1) Mod nnpl + 1)

        xa = x(ib) - x(ia)
        ya = y(ib) - y(ia)
        xb = x(ic) - x(ia)
        yb = y(ic) - y(ia)
        ' see is twice the signed area of ia, ib, ic, and a value above the tolerance means a
        ' counterclockwise turn at ib. The ear is then cut and ib is removed; e.g. (0,0), (1,0),
        ' (0,1) give see = 1.
        see = xa * yb - xb * ya

        If (see > 5.0E-11) Then
            nte = nte + 1
            ien(nte, 1) = ia
            ien(nte, 2) = ib
            ien(nte, 3) = ic
            nnpl = nnpl - 1
            For i = nbs + 1 To nnpl
                nsr(i) = nsr(i + 1)
            Next
        End If
        ' nbs advances even after a cut, so the triple beginning at the removed vertex's successor
        ' waits for the next pass.
        nbs = nbs + 1
        GoTo 22

Lawson:

        ' Edges are paired by direction: each edge ia→ib is looked up as ib→ia among those already
        ' seen. A hit links both triangles through iad, while a miss records the edge, so the
        ' polygon border keeps jee = 0.
        ix = 0

        For i = 1 To 2 * lte + 1
            ihen(i, 1) = 0
            ihen(i, 2) = 0
            jhen(i) = 0
            iad(i) = 0
        Next

        For i = 1 To nte
            For j = 1 To 3
                ia = ien(i, j)
                ib = ien(i, j Mod 3 + 1)
                ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                For k = 1 To ix
                    If (ihen(k, 1) = ib And ihen(k, 2) = ia) Then
                        jee(i, j) = jhen(k)
                        jee(jhen(k), iad(k)) = i
                        GoTo 1
                    End If
                Next k
                ix = ix + 1
                ihen(ix, 1) = ia
                ihen(ix, 2) = ib
                jhen(ix) = i
                iad(ix) = j
1:          Next j
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Next i


        ' Every triangle starts on jstack, and ncount caps the pops at lte so repeated swapping
        ' ends in an error instead of running on.
        topstack = 0
        maxstk = npl
        ncount = 0

        For i = 1 To nte
            ielm = i
            topstack = topstack + 1
            jstack(topstack) = Push(ielm)
        Next i

100:    Do
            If (topstack <= 0) Then Exit Do

            ncount = ncount + 1

            If (lte < ncount) Then
                tb_command1.Text = "發生錯誤中止執行Lawson"
                Me.Close()
                Exit Sub
            End If

            il = jstack(topstack)
            topstack = topstack - 1

            For j = 1 To 3
                jl1 = j
                jl2 = jl1 Mod 3 + 1
                jl3 = jl2 Mod 3 + 1
                ' For edge v1→v2 of il with v3 opposite, Jdge finds the same edge in ir, where it
                ' runs v2→v1 with v4 opposite. Swap receives all four corners.
                ir = jee(il, jl1)
                If (ir <> 0) Then
                    v1 = ien(il, jl1)
                    v2 = ien(il, jl2)
                    v3 = ien(il, jl3)

                    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    xxl = x(ien(il, jl3))
                    yyl = y(ien(il, jl3))

                    jr1 = Jdge(ir, il)
                    jr2 = jr1 Mod 3 + 1
                    jr3 = jr2 Mod 3 + 1
                    v4 = ien(ir, jr3)
                    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                    iswap = Swap(x(v2), y(v2), x(v1), y(v1), x(v4), y(v4), xxl, yyl)

                    ' The flip turns il into (v1, v4, v3) and ir into (v2, v3, v4). The outer
                    ' neighbours ia and ib trade triangles and have their back-pointers fixed,
                    ' then il is pushed again and scanning restarts from the stack top.
                    If (iswap = 1) Then
                        ia = jee(il, jl2)
                        ib = jee(ir, jr2)
                        ien(il, jl2) = v4
                        jee(il, jl1) = ib
                        jee(il, jl2) = ir
                        ien(ir, jr2) = v3
                        jee(ir, jr1) = ia
                        jee(ir, jr2) = il
                        If (ia <> 0) Then
                            iedge = Jdge(ia, il)
                            jee(ia, iedge) = ir
                        End If
                        If (ib <> 0) Then
                            iedge = Jdge(ib, ir)
                            jee(ib, iedge) = il
                        End If
                        topstack = topstack + 1
                        jstack(topstack) = Push(il)
                        GoTo 100
                    End If
                End If
            Next j
        Loop

    End Sub

    ''' <summary>
    ''' Deletes elements that use nodes beyond totalN or whose three corners all lie on boundary
    ''' points, zeroing their VV and AD rows, then rebuilds each node's element list. Element
    ''' numbers are not compacted.
    ''' </summary>
    Private Sub RemoveOut_Click(sender As System.Object, e As EventArgs) Handles RemoveOut.Click

        NodeGenData() ' 三角形元素起入(分割用)

        Dim pSS(3), pp As Point
        Dim nn(NODE, 50) As Integer '三角形元素起入
        Dim onbound As Integer

        For j = 1 To NELM
            node1 = VV(j, 1)
            node2 = VV(j, 2)
            node3 = VV(j, 3)
            If (node1 > totalN Or node2 > totalN Or node3 > totalN) Then
                For k = 1 To 3
                    VV(j, k) = 0
                    AD(j, k) = 0
                Next
            End If

            kx1 = CInt(x(node1))
            ky1 = CInt(y(node1))
            pSS(1) = New Point(kx1, ky1)

            kx2 = CInt(x(node2))
            ky2 = CInt(y(node2))
            pSS(2) = New Point(kx2, ky2)

            kx3 = CInt(x(node3))
            ky3 = CInt(y(node3))
            pSS(3) = New Point(kx3, ky3)
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            onbound = 0
            ' Corners are matched against the first boundtotalN nodes by coordinates rounded to
            ' whole numbers, not by node index.
            For k = 1 To 3
                For i = 1 To boundtotalN
                    kxx = CInt(x(i))
                    kyy = CInt(y(i))
                    pp = New Point(kxx, kyy)
                    If (pSS(k) = pp) Then onbound = onbound + 1
                Next i
            Next k
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If (onbound = 3) Then
                ' And binds tighter than Or, so exactly two corner orders escape removal:
                ' outerboundN, 1, 2 and pseudoN1 + 1, pseudoN1 - 1, pseudoN1.
                If Not (node1 = outerboundN And node2 = 1 And node3 = 2 Or
                    node1 = pseudoN1 + 1 And node2 = pseudoN1 - 1 And node3 = pseudoN1) Then
                    For k = 1 To 3
                        VV(j, k) = 0
                        AD(j, k) = 0
                    Next k
                End If
            End If

        Next j

        ' A node keeps an element only if all three of its corners are nonzero. nn holds up to 50
        ' per node and is copied back after jnb shrinks.
        For i = 1 To NODE
            ielm = 0
            For j = 1 To jnb(i)
                k = nei(i, j)

                node1 = VV(k, 1)
                node2 = VV(k, 2)
                node3 = VV(k, 3)

                If (node1 <> 0 And node2 <> 0 And node3 <> 0) Then
                    ielm = ielm + 1
                    nn(i, ielm) = nei(i, j)
                End If
            Next j
            jnb(i) = ielm
        Next i

        For i = 1 To NODE
            For j = 1 To jnb(i)
                nei(i, j) = nn(i, j)
            Next
        Next

        tb_command1.Text = "去除不必要三角形元素"

    End Sub

    ''' <summary>
    ''' Draws each element outline, with element numbers at centroids and node numbers at node
    ''' positions shown only when a prompt is answered with 1.
    ''' </summary>
    Private Sub TriAngleplot_Click(sender As System.Object, e As EventArgs) Handles Triplot.Click

        TriAngleData()

        myfont = New Font("Century", 5, FontStyle.Italic)

        str = InputBox("是否顯示元素編號", "是：1 否：0", 0)
        ' An empty answer offers to quit. Declining continues with Val of the empty text, which is
        ' 0, so no numbers are drawn.
        If (str = "" Or Len(Trim(str)) = 0) Then
            If (MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes) Then Exit Sub
        End If
        plotYN = Val(str)

        Dim qSS(3) As Point

        pen.Width = 1
        brush.Color = Color.Green

        For ne = 1 To NELM
            node1 = VV(ne, 1)
            node2 = VV(ne, 2)
            node3 = VV(ne, 3)
            ' The first corner is repeated as a fourth point, and DrawPolygon also closes the
            ' outline itself.
            node4 = VV(ne, 1)

            kxx1 = CInt(x(node1))
            kyy1 = CInt(y(node1))
            qSS(0) = New Point(kxx1, kyy1)

            kxx2 = CInt(x(node2))
            kyy2 = CInt(y(node2))
            qSS(1) = New Point(kxx2, kyy2)

            kxx3 = CInt(x(node3))
            kyy3 = CInt(y(node3))
            qSS(2) = New Point(kxx3, kyy3)

            kxx4 = CInt(x(node4))
            kyy4 = CInt(y(node4))
            qSS(3) = New Point(kxx4, kyy4)

            pen.Color = Color.Gray
            brush.Color = Color.Brown
            g.DrawPolygon(pen, qSS)

            xx = (x(node1) + x(node2) + x(node3)) / 3
            yy = (y(node1) + y(node2) + y(node3)) / 3
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If (plotYN = 1) Then g.DrawString(ne, myfont, brush, xx, yy)
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Next ne

        brush.Color = Color.Blue
        str = InputBox("是否顯示節點編號", "是：1 否：0", 0)
        If (str = "" Or Len(Trim(str)) = 0) Then
            If (MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes) Then Exit Sub
        End If
        plotYN = Val(str)
        For i = 1 To NODE
            kxx1 = CInt(x(i))
            kyy1 = CInt(y(i))
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If (plotYN = 1) Then g.DrawString(i, myfont, brush, kxx1, kyy1)
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Next

        tb_command1.Text = "三角形元素網格繪製"

    End Sub

    ''' <summary>
    ''' Regenerates the mesh data, then writes a text file whose lines each end with an index and a
    ''' tag. The sections follow in order: counts, quay depths, VV, AD, areaNo, coordinates with
    ''' fix, JNB and NEI.
    ''' </summary>
    Private Sub TriAngleSave_Click(sender As System.Object, e As EventArgs) Handles TriSave.Click

        TerrianGenData() ' 三角形元素分割(for變水位)
        NodeGenData() ' 三角形元素起入(分割用)

        ' The file suffix follows SurfaceOrBed, and any other value leaves fname4 unchanged.
        If (SurfaceOrBed = 1) Then fname4 = Mapname + ".TriDATA_surface"
        If (SurfaceOrBed = 2) Then fname4 = Mapname + ".TriDATA_bed"

        FileOpen(4, fname4, OpenMode.Output)

        PrintLine(4, NODE & ",NODE")
        PrintLine(4, NELM & ",NELM")
        PrintLine(4, nin & ",nin")
        PrintLine(4, outerboundN & ",outerboundN")
        PrintLine(4, innboundtotalN & ",innboundtotalN")
        PrintLine(4, innerNodeN & ",innerNodeN")
        PrintLine(4, pointN & ",pointN")
        PrintLine(4, totalN & ",totalN")

        PrintLine(4, quaydepthline & ",quaydepthline")
        For i = 1 To quaydepthline
            PrintLine(4, quaydepth_dki(i) & ",quaydepth_dki(," & i & ",)")
        Next i

        For i = 1 To NELM
            PrintLine(4, VV(i, 1) & "," & VV(i, 2) & "," & VV(i, 3) & "," & i & ",VV")
        Next

        For i = 1 To NELM
            PrintLine(4, AD(i, 1) & "," & AD(i, 2) & "," & AD(i, 3) & "," & i & ",AD")
        Next

        For i = 1 To NELM
            PrintLine(4, areaNo(i) & "," & i & ",areaNo")
        Next

        For i = 1 To NODE
            PrintLine(4, x(i) & "," & y(i) & "," & z(i) & "," & fix(i) & "," & i & ",XYZ-Real")
        Next

        For i = 1 To NODE
            PrintLine(4, jnb(i) & "," & i & ",JNB")
        Next

        For i = 1 To NODE
            For j = 1 To jnb(i)
                PrintLine(4, nei(i, j) & "," & i & "," & j & ",NEI")
            Next
        Next

        FileClose(4)
        tb_command1.Text = "三角形元素存檔"

    End Sub

End Class
