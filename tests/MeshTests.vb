Public Class MeshTests
    ''' <summary>Twice the signed area of a-b-c: above zero when they run anticlockwise.</summary>
    Private Shared Function Cross(a As Double(), b As Double(), c As Double()) As Double
        Return (b(0) - a(0)) * (c(1) - a(1)) - (b(1) - a(1)) * (c(0) - a(0))
    End Function

    Private Shared Function Inside(poly As Double()(), p As Double()) As Boolean
        Dim c As Boolean = False
        For k = 0 To poly.Length - 2
            Dim a = poly(k), b = poly(k + 1)
            If (a(1) > p(1)) <> (b(1) > p(1)) AndAlso p(0) < a(0) + (b(0) - a(0)) * (p(1) - a(1)) / (b(1) - a(1)) Then c = Not c
        Next
        Return c
    End Function

    ''' <summary>True when d lies strictly inside the circle through a, b and c.</summary>
    Private Shared Function InCircle(a As Double(), b As Double(), c As Double(), d As Double()) As Boolean
        Dim s = Function(p As Double()) p(0) * p(0) + p(1) * p(1)
        Dim den = 2 * Cross(a, b, c)
        Dim ux = (s(a) * (b(1) - c(1)) + s(b) * (c(1) - a(1)) + s(c) * (a(1) - b(1))) / den
        Dim uy = (s(a) * (c(0) - b(0)) + s(b) * (a(0) - c(0)) + s(c) * (b(0) - a(0))) / den
        Return (d(0) - ux) ^ 2 + (d(1) - uy) ^ 2 < ((a(0) - ux) ^ 2 + (a(1) - uy) ^ 2) * (1 - 0.000000001)
    End Function

    <Fact>
    Public Sub MeshButtonsSaveValidMesh()
        Using f = OpenMeshed()
            Assert.Equal("三角形元素存檔", f.tb_command1.Text)
            AssertValidMesh(f)
        End Using
    End Sub

    ' Listed from its last node, the thin breakwater closes with the edge (120,265)-(80,265), which
    ' the outer boundary node (100,275) and the breakwater's far side keep from being Delaunay.
    <Fact>
    Public Sub MeshClosesBoundaryWhoseLastEdgeNeedsRecovery()
        Using f = OpenMeshed(EditNodes(Sub(lines)
                                           lines.Insert(236, lines(249))
                                           lines.RemoveAt(250)
                                       End Sub))
            AssertValidMesh(f)
        End Using
    End Sub

    ' With a corner of the block breakwater inside the thin one, that boundary cannot be built:
    ' the form closes with the error, and the mesh is not built on.
    <Fact>
    Public Sub MeshStopsAtBoundaryThatCannotBeBuilt()
        Using f = OpenEntered(EditNodes(Sub(lines) lines(251) = "125,261,13.94"))
            f.Trimesh_Boundary.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal("發生錯誤中止執行Search", f.tb_command1.Text)
        End Using
    End Sub

    ''' <summary>Changes the sample's MAP.totalNode_surface, where node n's x,y,z is line 185 + n from 0.</summary>
    Private Shared Function EditNodes(change As Action(Of List(Of String))) As Action(Of String)
        Return Sub(map)
                   Dim lines = IO.File.ReadAllLines(map & ".totalNode_surface").ToList()
                   change(lines)
                   IO.File.WriteAllLines(map & ".totalNode_surface", lines)
               End Sub
    End Function

    ''' <summary>Checks the saved TriDATA_surface: a valid Delaunay mesh of the sample's water.</summary>
    Private Shared Sub AssertValidMesh(f As TriangleMesh.Form1)
        Dim rows = IO.File.ReadAllLines(f.Map.Text & ".TriDATA_surface").Select(Function(l) l.Split(","c)).ToArray()
        Dim tagged = Function(tag As String) rows.Where(Function(r) r.Last() = tag).ToArray()
        Dim pts = tagged("XYZ-Real").Select(Function(r) {Val(r(0)), Val(r(1))}).ToArray()
        Dim tris = tagged("VV").Select(Function(r) {CInt(r(0)), CInt(r(1)), CInt(r(2))}).ToArray()
        Dim kept = Enumerable.Range(0, tris.Length).Where(Function(t) tris(t).All(Function(n) n <> 0)).ToArray()
        Dim water = Enumerable.Range(1, 3).Select(Function(i) IO.File.ReadAllLines(f.Map.Text & "_" & i & ".layout").
            Select(Function(l) {Val(l.Split(","c)(0)), Val(l.Split(","c)(1))}).ToArray()).ToArray()
        Assert.NotEmpty(kept)

        ' Each directed edge a-b names the one kept triangle that holds it.
        Dim owner As New Dictionary(Of Tuple(Of Integer, Integer), Integer)
        For Each t In kept
            Dim c = tris(t).Select(Function(n) pts(n - 1)).ToArray()
            Assert.True(Cross(c(0), c(1), c(2)) > 0, "triangle " & (t + 1) & " is not anticlockwise")
            Dim centroid = {(c(0)(0) + c(1)(0) + c(2)(0)) / 3, (c(0)(1) + c(1)(1) + c(2)(1)) / 3}
            Assert.True(Inside(water(0), centroid) AndAlso Not Inside(water(1), centroid) AndAlso Not Inside(water(2), centroid),
                        "triangle " & (t + 1) & " lies outside the water")
            For k = 0 To 2
                Dim e = Tuple.Create(tris(t)(k), tris(t)((k + 1) Mod 3))
                Assert.False(owner.ContainsKey(e), "edge " & e.ToString() & " is in more than two triangles")
                owner.Add(e, t)
            Next
        Next
        For Each e In owner
            Dim other As Integer
            If Not owner.TryGetValue(Tuple.Create(e.Key.Item2, e.Key.Item1), other) Then Continue For
            Dim opposite = tris(other).First(Function(n) n <> e.Key.Item1 AndAlso n <> e.Key.Item2)
            Assert.False(InCircle(pts(tris(e.Value)(0) - 1), pts(tris(e.Value)(1) - 1), pts(tris(e.Value)(2) - 1), pts(opposite - 1)),
                         "edge " & e.Key.ToString() & " is not Delaunay")
        Next
        For Each r In tagged("NEI")
            Assert.Contains(CInt(r(1)), tris(CInt(r(0)) - 1))
        Next
    End Sub
End Class
