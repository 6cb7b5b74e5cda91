' Loads a map's terrain grid and triangular mesh from text files into form-level arrays, and
' supplies lookup and editing helpers for that mesh. TriAngleData runs TerrianGenData for the
' chart header and depth grid, then NodeGenData, then reads the triangle file into the element
' vertex table VV, the element adjacency table AD, and the node coordinate and neighbour tables.
' Locate walks across triangles through AD to find the element holding a point. Edge, Jdge, Vert
' and Neibor return a slot index from those tables, and Incr and Decr edit per-node neighbour
' lists. On an impossible lookup each helper writes a message to tb_command1 and closes the form.
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub TriAngleData()
        TerrianGenData()
        NodeGenData()

        ' SurfaceOrBed picks the mesh file: 1 is the surface mesh, 2 is the bed mesh. Any other
        ' value leaves fname4 as it was.
        If SurfaceOrBed = 1 Then
            fname4 = Mapname + ".TriDATA_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname4 = Mapname + ".TriDATA_bed"
        End If

        FileOpen(4, fname4, OpenMode.Input)

        ' Nine header lines follow, one count each in the first field. Every later block's length
        ' comes from them, so the read order must match the file's line order exactly.
        str = LineInput(4)
        substr = Split(str, ",")
        NODE = Val(substr(0))


        str = LineInput(4)
        substr = Split(str, ",")
        NELM = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        nin = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        outerboundN = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        innboundtotalN = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        innerNodeN = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        pointN = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        totalN = Val(substr(0))

        str = LineInput(4)
        substr = Split(str, ",")
        quaydepthline = Val(substr(0))

        ' This second read of quaydepth_dki overwrites the values TerrianGenData took from the
        ' chart file.
        For i = 1 To quaydepthline
            str = LineInput(4)
            substr = Split(str, ",")
            quaydepth_dki(i) = Val(substr(0))
        Next i

        ' VV holds each element's three node numbers, and AD holds the element across each edge.
        ' Column i of AD pairs with the edge from vertex i to vertex i Mod 3 + 1.
        For i = 1 To NELM
            str = LineInput(4)
            substr = Split(str, ",")
            VV(i, 1) = substr(0)
            VV(i, 2) = substr(1)
            VV(i, 3) = substr(2)
        Next i

        For i = 1 To NELM
            str = LineInput(4)
            substr = Split(str, ",")
            AD(i, 1) = substr(0)
            AD(i, 2) = substr(1)
            AD(i, 3) = substr(2)
        Next i

        For i = 1 To NELM
            str = LineInput(4)
            substr = Split(str, ",")
            areaNo(i) = Val(substr(0))
        Next i

        For i = 1 To NODE
            str = LineInput(4)
            substr = Split(str, ",")
            x(i) = Val(substr(0))
            y(i) = Val(substr(1))
            z(i) = Val(substr(2))
            fix(i) = substr(3)
        Next i

        For i = 1 To NODE
            str = LineInput(4)
            substr = Split(str, ",")
            jnb(i) = substr(0)
        Next i

        ' The neighbour lines have no count of their own. Their number is the sum of all jnb
        ' values read just above, so jnb must be filled first.
        For i = 1 To NODE
            For j = 1 To jnb(i)
                str = LineInput(4)
                substr = Split(str, ",")
                Me.nei(i, j) = substr(0)
            Next j
        Next i

        FileClose(4)

    End Sub

    ''' <summary>
    ''' The walk starts at the last element, NELM. For each edge m1→m2 the test is true when the
    ''' point lies right of that edge, so it steps into AD(l, i) and restarts. It returns l once the
    ''' point is left of or on all three edges. The edges are visited as (1,2), (2,3), (3,1).
    ''' </summary>
    Private Function Locate(ByVal xq As Double, ByVal yq As Double) As Integer
        Dim m1, m2, l As Integer
        l = NELM
100:
        For i = 1 To 3
            m1 = VV(l, i)
            m2 = VV(l, i Mod 3 + 1)
            If (y(m1) - yq) * (x(m2) - xq) > (x(m1) - xq) * (y(m2) - yq) Then
                l = AD(l, i)
                GoTo 100
            End If

        Next i
        Return l
    End Function
    ''' <summary>
    ''' Returns which of element jl's edges borders element kp. On failure it still returns -1 after
    ''' closing the form.
    ''' </summary>
    Private Function Edge(ByVal jl As Integer, ByVal kp As Integer) As Integer
        Dim ied As Integer
        ied = -1
        For i = 1 To 3
            If AD(jl, i) = kp Then
                ied = i
                Exit For
            End If
        Next i
        If ied = -1 Then
            tb_command1.Text = "發生錯誤中止執行Edge"
            Me.Close()
        End If
        Return ied

    End Function
    Private Function Jdge(ByVal jl As Integer, ByVal kp As Integer) As Integer
        Dim ied As Integer
        ied = -1
        For i = 1 To 3
            If jee(jl, i) = kp Then
                ied = i
                Exit For
            End If
        Next i

        If ied = -1 Then
            tb_command1.Text = "發生錯誤中止執行Edge"
            Me.Close()
        End If
        Return ied
    End Function
    ''' <summary>
    ''' Only checks capacity and returns jtem. The caller owns the stack and topstack. On overflow
    ''' the result stays 0.
    ''' </summary>
    Private Function Push(ByVal jtem As Integer) As Integer
        If maxstk < topstack Then
            tb_command1.Text = "發生錯誤中止執行 Ipush"
            Me.Close()
        Else
            Push = jtem

        End If
    End Function

    Private Function Neibor(ByVal m As Integer, jl As Integer) As Integer


        Dim inb, i As Integer
        inb = -1
        For i = 1 To jnb(m)
            If nei(m, i) = jl Then
                inb = i
                Exit For
            End If
        Next i

        If inb = -1 Then
            tb_command1.Text = "發生錯誤中止執行 Neibor"
            Me.Close()
        End If
        Return inb

    End Function
    ''' <summary>
    ''' Nodes above totalN are ignored. kcm is the per-node neighbour capacity.
    ''' </summary>
    Private Sub Incr(ByVal m As Integer, jl As Integer)
        If m <= totalN Then
            jnb(m) = jnb(m) + 1
            If jnb(m) > kcm Then
                tb_command1.Text = "發生錯誤中止執行Incr"
                Me.Close()
            End If
            nei(m, jnb(m)) = jl
        End If


    End Sub
    ''' <summary>
    ''' Removes jl and shifts later entries left. For example, [5,7,9] minus 7 gives inb=2, then
    ''' [5,9,0] with jnb=2. A node left with no neighbours counts as an error.
    ''' </summary>
    Private Sub Decr(ByVal m As Integer, ByVal jl As Integer)
        Dim i As Integer

        If m <= totalN Then
            inb = Neibor(m, jl)

            For i = inb To jnb(m) - 1
                nei(m, i) = nei(m, i + 1)
            Next i

            nei(m, jnb(m)) = 0
            jnb(m) = jnb(m) - 1
            If jnb(m) = 0 Then
                tb_command1.Text = "發生錯誤中止執行Decr"
                Me.Close()
            End If
        End If

    End Sub

    Private Function Swap(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal xq As Double, ByVal yq As Double) As Integer


        Dim xa, ya, xaq, yaq, xba, yba, xbaq, ybaq, del2, del2q As Double
        xa = x1 - x3
        ya = y1 - y3
        xaq = x2 - x3
        yaq = y2 - y3
        xba = x1 - xq
        yba = y1 - yq
        xbaq = x2 - xq
        ybaq = y2 - yq
        ' del2 and del2q are dot products giving the cosines of the angles at p3 and q, scaled by
        ' edge lengths. tdfcp and tdfcpa are the matching cross products giving the sines.
        del2 = xa * xaq + ya * yaq
        del2q = xbaq * xba + yba * ybaq
        If (del2 >= 0 And del2q >= 0) Then jswap = 0
        If (del2 < 0 And del2q < 0) Then jswap = 1
        Dim tdfcp, tdfcpa As Double
        tdfcp = xa * yaq - xaq * ya
        tdfcpa = xbaq * yba - xba * ybaq
        ' The sum has the sign of sin(angle p3 + angle q). It is negative when the two opposite
        ' angles exceed 180°, and that case sets jswap=1. Example: p1=(1,0), p2=(-1,0), p3=(0,-1),
        ' q=(0,0.5) gives 2·(-0.75)+1·0 = -1.5, so jswap=1.
        If (tdfcp * del2q + tdfcpa * del2 < 0) Then jswap = 1
        If (tdfcp * del2q + tdfcpa * del2 >= 0) Then jswap = 0


        Return jswap

    End Function

    ''' <summary>
    ''' Returns the slot (1-3) where node kp sits in element jl's vertex list.
    ''' </summary>
    Private Function Vert(ByVal jl As Integer, ByVal kp As Integer) As Integer
        Dim lv, i As Integer
        lv = -1
        For i = 1 To 3
            If VV(jl, i) = kp Then
                lv = i
                Exit For
            End If
        Next i
        If lv = -1 Then
            tb_command1.Text = "發生錯誤中止執行 Ivert"
            Me.Close()
        End If
        Return lv

    End Function

    ''' <summary>
    ''' The chart file holds six scalar lines, then three counted lists. Each list has a count line
    ''' followed by that many value lines.
    ''' </summary>
    Private Sub TerrianGenData()

        fname1 = Mapname + ".chart"

        FileOpen(1, fname1, OpenMode.Input)

        str = LineInput(1)
        substr = Split(str, ",")
        x_length = Val(substr(0))

        str = LineInput(1)
        substr = Split(str, ",")
        y_length = Val(substr(0))


        str = LineInput(1)
        substr = Split(str, ",")
        crtx = Val(substr(0))

        str = LineInput(1)
        substr = Split(str, ",")
        crty = Val(substr(0))

        str = LineInput(1)
        substr = Split(str, ",")
        NyGrid = Val(substr(0))

        str = LineInput(1)
        substr = Split(str, ",")
        depStart = Val(substr(0))

        str = LineInput(1)
        substr = Split(str, ",")
        layoutline = Val(substr(0))

        If layoutline <> 0 Then

            For i = 1 To layoutline
                str = LineInput(1)
                substr = Split(str, ",")
                layout_dki(i) = Val(substr(0))

            Next i
        End If

        str = LineInput(1)
        substr = Split(str, ",")
        quaydepthline = Val(substr(0))

        If quaydepthline <> 0 Then

            For i = 1 To quaydepthline
                str = LineInput(1)
                substr = Split(str, ",")
                quaydepth_dki(i) = Val(substr(0))
            Next i
        End If

        str = LineInput(1)
        substr = Split(str, ",")
        contourline = Val(substr(0))

        If contourline <> 0 Then

            For i = 1 To contourline
                str = LineInput(1)
                substr = Split(str, ",")
                contour_dki(i) = Val(substr(0))

            Next i
        End If

        FileClose(1)

        ' Example: crty=100 and Ny=11 give dy=10. An x/y ratio of 1.5 gives dx=15. With crtx=200,
        ' 200 \ 15 = 13, so Nx=14, and dx is recomputed to 200/13 so that Nx-1 steps span crtx
        ' exactly.
        dy = crty / (Ny - 1)
        dx = dy * (x_length / y_length)
        Nx = crtx \ dx + 1
        dx = crtx / (Nx - 1)

        ReDim Depth(Nx, Ny)

        fname2 = Mapname + ".grid"
        FileOpen(2, fname2, OpenMode.Input)
        ' The grid file needs Nx·Ny lines in x-major order, with depth in the third field.
        For ix = 1 To Nx
            For iy As Integer = 1 To Ny
                str = LineInput(2)
                substr = Split(str, ",")
                Depth(ix, iy) = Val(substr(2))
            Next iy
        Next ix

        FileClose(2)

    End Sub

End Class
