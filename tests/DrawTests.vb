' Pixel places come from the sample: the grid lies every 80 x 50 px, and the saved mesh is the
' one the mesh buttons make of it.
Public Class DrawTests
    Private Shared Sub AssertPixels(bmp As Bitmap, c As Color, ParamArray xy() As Integer)
        For k = 0 To xy.Length - 1 Step 2
            Assert.True(bmp.GetPixel(xy(k), xy(k + 1)).ToArgb() = c.ToArgb(), "(" & xy(k) & "," & xy(k + 1) & ") is not " & c.Name)
        Next
    End Sub

    <Fact>
    Public Sub SelectSetsModeAndEmptyAnswerAsksToStop()
        Using f = OpenSample()
            Press(f.Bt_SurfaceOrBed, "2")
            Assert.Equal({2, "選定海底"}, {f.SurfaceOrBed, f.tb_command1.Text})
            Press(f.Bt_SurfaceOrBed, "", "Yes")
            Assert.Equal({2, "選定海底"}, {f.SurfaceOrBed, f.tb_command1.Text})
        End Using
    End Sub

    <Fact>
    Public Sub PlotDrawsGridLayoutAndContours()
        Using f = OpenEntered()
            Dim bmp = Canvas(f)
            Press(f.Plot, "1", "1")
            AssertPixels(bmp, Color.LightGray, 40, 100, 160, 280)
            AssertPixels(bmp, Color.Black, 130, 25, 375, 200)
            ' The 14 m contour runs through (250,175).
            AssertPixels(bmp, Color.LightGreen, 250, 175)
            Assert.Equal("完成地形繪圖", f.tb_command1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NodePlotDotsEachKindInItsColour()
        Using f = OpenEntered()
            Dim bmp = Canvas(f)
            Press(f.Node_plot, "0")
            ' A 5 px dot from each node's place: outer (25,25), breakwater (80,257), grid (50,50), point (60.5,230.5).
            AssertPixels(bmp, Color.Blue, 27, 27, 82, 259)
            AssertPixels(bmp, Color.Brown, 52, 52)
            AssertPixels(bmp, Color.Green, 62, 232)

            ' Numbered, the thin breakwater's first node (80,257) is labelled 51, its node number.
            bmp = Canvas(f)
            Press(f.Node_plot, "1")
            Dim label As New Bitmap(bmp.Width, bmp.Height)
            Graphics.FromImage(label).DrawString("51", f.myfont, Brushes.Blue, 80, 257)
            ' Where the label's ink is dense, the plot is at least half blue.
            Dim ink = From x In Enumerable.Range(80, 40) From y In Enumerable.Range(257, 20)
                      Where label.GetPixel(x, y).A > 191 Select bmp.GetPixel(x, y)
            Assert.NotEmpty(ink)
            Assert.All(ink, Sub(c) Assert.True(c.B = 255 AndAlso c.R < 128))
        End Using
    End Sub

    <Fact>
    Public Sub TriplotDrawsKeptTrianglesOnly()
        Using f = OpenMeshed()
            Dim bmp = Canvas(f)
            Press(f.Triplot, "0", "0")
            ' The thin breakwater's top edge borders water; its bottom edge borders only cleared triangles.
            AssertPixels(bmp, Color.Gray, 200, 257, 45, 25)
            AssertPixels(bmp, Color.White, 200, 265)
            Assert.Equal("三角形元素網格繪製", f.tb_command1.Text)
            ' The point node 170 is read back from the saved mesh as it was written.
            Assert.Equal({60.5, 230.5, 12.43}, {f.x(170), f.y(170), f.z(170)})
        End Using
    End Sub

    <Fact>
    Public Sub NeiborElmDrawsElementsAroundNodeOnly()
        Using f = OpenMeshed()
            Dim bmp = Canvas(f)
            Press(f.NeiborElm, "100", "0")
            ' Node 100 is the grid node (125,75); its six elements lie within 25 px of it.
            AssertPixels(bmp, Color.Black, 125, 60, 137, 75, 110, 100)
            For x = 0 To bmp.Width - 1
                For y = 0 To bmp.Height - 1
                    If x < 99 OrElse x > 151 OrElse y < 49 OrElse y > 101 Then AssertPixels(bmp, Color.White, x, y)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ADelmFillsElementsAndOutlinesNeighboursBySlot()
        Using f = OpenMeshed()
            Dim bmp = Canvas(f)
            Press(f.ADelm, "7", "0")
            ' Elements 1 to 6 are cleared; 7 is (125,225) (100,225) (125,200), and across its sides
            ' lie 195 (slot 1, below-left), 194 (slot 2, left) and 144 (slot 3, right).
            AssertPixels(bmp, Color.LightGray, 117, 217)
            AssertPixels(bmp, Color.Red, 100, 240, 112, 225)
            AssertPixels(bmp, Color.Green, 100, 212)
            AssertPixels(bmp, Color.Blue, 137, 200, 125, 212)
        End Using
    End Sub

    <Fact>
    Public Sub EndClosesTheForm()
        Using f = OpenSample()
            f.Button1.PerformClick()
            Assert.True(f.IsDisposed)
        End Using
    End Sub
End Class
