Imports System.Reflection

Public Class DepthTests
    ''' <summary>A mouse button pressed on the picture, as the picture box raises it.</summary>
    Private Shared Sub MouseDown(f As TriangleMesh.Form1, button As MouseButtons, x As Integer, y As Integer)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(f.PictureBox1, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ' The sample's depth is the plane z = 2 + 0.02x + 0.04y, which a bilinear cell gives exactly.
    <Fact>
    Public Sub ClickShowsPlaneDepthAndRightClickSkipsOne()
        Using f = OpenEntered()
            f.Any.PerformClick()
            MouseDown(f, MouseButtons.Left, 152, 55)
            Assert.Equal({"152", "55", "7.24"}, {f.tb_x.Text, f.tb_y.Text, f.tb_z.Text})

            MouseDown(f, MouseButtons.Right, 300, 100)
            MouseDown(f, MouseButtons.Left, 40, 40)
            Assert.Equal({"152", "55", "7.24"}, {f.tb_x.Text, f.tb_y.Text, f.tb_z.Text})
            MouseDown(f, MouseButtons.Left, 232, 175)
            Assert.Equal({"232", "175", "13.64"}, {f.tb_x.Text, f.tb_y.Text, f.tb_z.Text})
            ' Right of the grid there is no cell to interpolate in, and the boxes keep the last depth.
            MouseDown(f, MouseButtons.Left, 420, 100)
            Assert.Equal({"232", "175", "13.64"}, {f.tb_x.Text, f.tb_y.Text, f.tb_z.Text})
        End Using
    End Sub
End Class
