' Draws a terrain map and its triangle mesh on the shared Graphics object g, and looks up depths
' interactively. MapPlot_Click loads the picture, draws an optional grid, then draws layout and
' contour polylines read from numbered text files. Any_Click sets procedure to 15, so later left
' clicks on PictureBox1 go through PictureBox1_MouseDown to AnyDepth, which interpolates and
' labels the depth there. NeiborElm_Click and ADelm_Click call TriAngleData and then draw elements
' from the VV, nei, jnb and AD tables. All routines share the form-level pen, brush, myfont and
' str, so each one sets colour, width and font before it draws.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub MapPlot_Click(sender As Object, e As EventArgs) Handles Plot.Click
        ' ***** 輸入檔名
        FileName = Fname.Text
        ' Image.FromFile keeps its source file locked until the image is disposed, so the old
        ' image is released before it is replaced.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Image.FromFile(FileName)
        ' ***** 顯示比例
        Mapname = Map.Text
        ' TerrianGenData is called before Nx, Ny, crtx, crty, layoutline and contourline are read
        ' below.
        TerrianGenData()
        ' ***** 顯示座標格點
        str = InputBox("是否消去海圖", "是：1 否：0", 1)
        ' A blank answer asks whether to quit. Answering No goes on without clearing, the same as
        ' entering 0.
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            If Val(str) = 1 Then g.Clear(SystemColors.Control)
        End If
        str = InputBox("要不要繪網格線", "要：1 不要：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            If Val(str) = 1 Then
                pen.Color = Color.LightGray
                pen.Width = 1
                For ix = 0 To Nx - 1
                    ' The lines span 0 to crtx evenly, so the last one lies on crtx. For example,
                    ' Nx = 11 and crtx = 500 put line ix = 3 at xi = 150. Nx and Ny must exceed 1,
                    ' or the spacing divides by zero.
                    xi = ix * crtx / (Nx - 1)
                    g.DrawLine(pen, xi, 0, xi, crty)
                Next ix
                For iy = 0 To Ny - 1 'y向網格線
                    yi = iy * crty / (Ny - 1)
                    g.DrawLine(pen, 0, yi, crtx, yi)
                Next iy
                ' ***** 顯示網格線座標
                myfont = New Font("Century", 6, FontStyle.Italic)
                ' Labels are 1-based, so label ix is drawn at the position of grid line ix - 1.
                For ix = 1 To Nx
                    xi = (ix - 1) * crtx / (Nx - 1)
                    brush.Color = Color.Gray
                    g.DrawString(CStr(ix), myfont, brush, xi, 0)
                Next ix
                For iy = 1 To Ny
                    yi = (iy - 1) * crty / (Ny - 1)
                    brush.Color = Color.Gray
                    ' Row labels are placed at x = crtx, along the right edge of the grid.
                    g.DrawString(CStr(iy), myfont, brush, crtx, yi)
                Next iy
                ' The default 10-point font is restored for the drawing that follows.
                myfont = New Font("Century", 10, FontStyle.Italic)
            End If
        End If
        ' ***** 繪海域圖
        If layoutline <> 0 Then 'SGI.out 無檔案時
            pen.Width = 2
            pen.Color = Color.Black
            ' Layout i comes from the file Mapname_i.layout, which has layout_dki(i) lines of
            ' "x,y". File number 2 is reused, so each file must be closed before the next one
            ' opens.
            For i = 1 To layoutline
                str = i
                fname6 = Mapname + "_" + str + ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_layout(i, dki) = CInt(substr(0))
                    y_layout(i, dki) = CInt(substr(1))
                Next dki
                FileClose(2)
                ' Consecutive points are joined into an open polyline. A layout with a single
                ' point draws nothing.
                For dki = 2 To layout_dki(i)
                    ix1 = x_layout(i, dki - 1)
                    iy1 = y_layout(i, dki - 1)
                    ix2 = x_layout(i, dki)
                    iy2 = y_layout(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next i
        End If
        ' ***** 繪等深線圖
        If contourline <> 0 Then 'SGI.out無檔案時
            pen.Width = 1
            dot = 2
            pen.Color = Color.LightGreen
            myfont = New Font("Century", 8, FontStyle.Italic)
            For i = 1 To contourline
                str = i
                fname8 = Mapname + "_" + str + ".contour"
                FileOpen(2, fname8, OpenMode.Input)
                ' Each contour line holds "x,y,depth". The contour number is drawn at the second
                ' point and the depth text at the tenth, so a contour with fewer than ten points
                ' gets no depth label.
                For dki = 1 To contour_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_contour(i, dki) = CInt(substr(0))
                    y_contour(i, dki) = CInt(substr(1))
                    ' The depth field is stored as read, and its text is what D later prints.
                    z_contour(i, dki) = substr(2)
                    D = substr(2)
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)
                    If dki = 2 Then
                        str = i
                        brush.Color = Color.LightGray
                        g.DrawString(str, myfont, brush, xc, yc)
                    End If
                    If dki = 10 Then
                        brush.Color = Color.LightBlue
                        g.DrawString(D, myfont, brush, xc, yc)

                    End If
                Next dki
                FileClose(2)
                For dki = 2 To contour_dki(i)
                    ix1 = x_contour(i, dki - 1)
                    iy1 = y_contour(i, dki - 1)
                    ix2 = x_contour(i, dki)
                    iy2 = y_contour(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next i
        End If
        ' The status box reports that the map is done.
        tb_command1.Text = "完成地形繪圖"
    End Sub

    Private Sub Any_Click(sender As Object, e As EventArgs) Handles Any.Click
        ' ***** 連續顯示任一點深度值
        procedure = 15
        Any.Enabled = True
        TerrianGenData()
    End Sub
    Private Sub AnyDepth(xc As Integer, yc As Integer)
        ' The surface is cleared first, so only the newest depth marker stays on screen after
        ' ContourLayoutPlot is called.
        g.Clear(PictureBox1.BackColor)
        ContourLayoutPlot()
        ' *****  計算(xc,yc)座標之笛卡兒座標值，座標一致
        x1 = xc * Xscale
        y1 = yc * Yscale
        '------- (xc.yc)處於第(i,j)方格 -------
        i = xc \ dx + 1  '------- x(i)<=xc -------
        j = yc \ dy + 1  '------- y(j)<=yc -------
        ' Right of or below the grid there is no cell (i,j)-(i+1,j+1) to interpolate in.
        If i >= Nx Or j >= Ny Then Exit Sub
        xr_a = xc - (i - 1) * dx
        yr_a = yc - (j - 1) * dy
        tx = xr_a / dx
        ty = yr_a / dy
        ' r1 interpolates down column i with ty, and r2 does the same on column i + 1. The final
        ' blend mixes them by tx.
        If xr_a >= 0 Then r1 = Depth(i, j) + ty * (Depth(i, j + 1) - Depth(i, j))
        If xr_a < 0 Then r1 = Depth(i, j - 1) + ty * (Depth(i, j) - Depth(i, j - 1))
        If yr_a >= 0 Then r2 = Depth(i + 1, j) + ty * (Depth(i + 1, j + 1) - Depth(i + 1, j))
        If yr_a < 0 Then r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        ' The result blends r1 and r2 by tx. For example, r1 = 10, r2 = 14 and tx = 0.25 give 11.
        ' Format rounds the value to two decimals before it is stored back as a number.
        depth_xy = Format(r1 + tx * (r2 - r1), "###.##")
        brush.Color = Color.Red
        myfont = New Font("Century", 10, FontStyle.Italic)
        g.DrawString(depth_xy, myfont, brush, xc, yc)
        ' The marker size comes from dot, which MapPlot_Click sets to 2 only when it draws
        ' contours.
        g.FillEllipse(brush, xc, yc, dot, dot)
        myfont = New Font("Century", 10, FontStyle.Italic)
        brush.Color = Color.Blue
        ' The clicked pixel and the rounded depth are copied into the x, y and z text boxes.
        tb_x.Text = Format(xc, "###0") : tb_y.Text = Format(yc, "###0") : tb_z.Text = Format(depth_xy, "###.##")
    End Sub

    ''' <summary>
    ''' Reads totalN + 3 comma-separated lines into the 1-based x, y and z arrays. Val turns
    ''' unreadable fields into 0, and LineInput throws if the file ends early.
    ''' </summary>
    Private Sub xyz()
        fname6 = Mapname + ".xyzNormal"
        FileOpen(6, fname6, OpenMode.Input)
        For i = 1 To totalN + 3
            str = LineInput(6)
            substr = Split(str, ",")
            x(i) = Val(substr(0))
            y(i) = Val(substr(1))
            z(i) = Val(substr(2))
        Next i
        FileClose(6)
    End Sub
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        ' A right click sets xc to -1. The next left click then only records the position, and
        ' only later left clicks query the depth.
        If e.Button = MouseButtons.Right Then xc = -1 : Exit Sub
        If xc = -1 Then xc = e.X : yc = e.Y : Exit Sub
        If procedure = 15 Then
            xc = e.X
            yc = e.Y
            AnyDepth(xc, yc)
        End If
    End Sub
    ''' <summary>
    ''' Highlights the elements listed around one node: nei(ne, 1..jnb(ne)) gives the element
    ''' numbers, and VV gives each element's three vertex nodes.
    ''' </summary>
    Private Sub NeiborElm_Click(sender As Object, e As EventArgs) Handles NeiborElm.Click
        ' **** 顯示第n個節點之相鄰元素
        TriAngleData()
        Dim m As Integer, tpoint As Point() = New Point(2) {}
        pen.Width = 1
        str = InputBox("顯示節點 n 周邊元素")
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            ' If the user answers No to the quit prompt, m keeps its default of 0 and plotYN keeps
            ' its earlier value.
            m = Val(str)
        End If
        str = InputBox("是否顯示元素編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            plotYN = Val(str)
        End If
        ' The loop runs from m to m, so only the one node entered is drawn.
        For ne = m To m
            brush.Color = Color.Gray
            xx = x(ne) : yy = y(ne)
            g.DrawString(CStr(ne), myfont, brush, xx, yy)
            For j = 1 To jnb(ne)
                ' An element whose three vertex entries are all 0 is skipped.
                k = nei(ne, j) : node1 = VV(k, 1) : node2 = VV(k, 2) : node3 = VV(k, 3) : If node1 = 0 And node2 = 0 And node3 = 0 Then Continue For
                kx1 = x(node1) : ky1 = y(node1) : tpoint(0) = New Point(kx1, ky1)
                kx2 = x(node2) : ky2 = y(node2) : tpoint(1) = New Point(kx2, ky2)
                kx3 = x(node3) : ky3 = y(node3) : tpoint(2) = New Point(kx3, ky3)
                pen.Color = Color.Black
                brush.Color = Color.Brown
                g.DrawPolygon(pen, tpoint)
                ' The element number is placed at the centroid of its three vertices.
                xx = (x(node1) + x(node2) + x(node3)) / 3 : yy = (y(node1) + y(node2) + y(node3)) / 3
                If plotYN = 1 Then g.DrawString(CStr(k), myfont, brush, xx, yy)
            Next j
        Next ne
    End Sub

    ''' <summary>
    ''' Fills elements 1 to m in light gray. Each one's three AD neighbours are then outlined in
    ''' red, green and blue, in the order AD(ne, 1..3).
    ''' </summary>
    Private Sub ADelm_Click(sender As Object, e As EventArgs) Handles ADelm.Click
        ' ***** 顯示第n元素的相鄰元素，相同元素，看那一個相鄰元素最多
        TriAngleData()
        Dim m As Integer, tpoint As Point() = New Point(2) {}
        pen.Width = 1
        str = InputBox("顯示 n元素相鄰元素")
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            m = Val(str)
        End If
        str = InputBox("是否顯示元素編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        Else
            plotYN = Val(str)
        End If
        For ne = 1 To m
            brush.Color = Color.Black
            node1 = VV(ne, 1) : node2 = VV(ne, 2) : node3 = VV(ne, 3)
            ' The element itself is skipped only when all three vertices are 0.
            If node1 = 0 And node2 = 0 And node3 = 0 Then Continue For
            kx1 = x(node1) : ky1 = y(node1) : tpoint(0) = New Point(kx1, ky1)
            kx2 = x(node2) : ky2 = y(node2) : tpoint(1) = New Point(kx2, ky2)
            kx3 = x(node3) : ky3 = y(node3) : tpoint(2) = New Point(kx3, ky3)
            pen.Color = Color.Black
            brush.Color = Color.LightGray
            g.FillPolygon(brush, tpoint)
            xx = (x(node1) + x(node2) + x(node3)) / 3 : yy = (y(node1) + y(node2) + y(node3)) / 3
            brush.Color = Color.Black
            If plotYN = 1 Then g.DrawString(CStr(ne), myfont, brush, xx, yy)
            For j = 1 To 3
                k = AD(ne, j)
                node1 = VV(k, 1) : node2 = VV(k, 2) : node3 = VV(k, 3)
                ' A neighbour is skipped when any one of its vertices is 0, which is a stricter
                ' test than the one used for the element itself.
                If node1 = 0 Or node2 = 0 Or node3 = 0 Then Continue For
                kx1 = x(node1) : ky1 = y(node1) : tpoint(0) = New Point(kx1, ky1)
                kx2 = x(node2) : ky2 = y(node2) : tpoint(1) = New Point(kx2, ky2)
                kx3 = x(node3) : ky3 = y(node3) : tpoint(2) = New Point(kx3, ky3)
                pen.Color = Color.Black
                If j = 1 Then pen.Color = Color.Red
                If j = 2 Then pen.Color = Color.Green
                If j = 3 Then pen.Color = Color.Blue
                g.DrawPolygon(pen, tpoint)
                xx = (x(node1) + x(node2) + x(node3)) / 3 : yy = (y(node1) + y(node2) + y(node3)) / 3
                brush.Color = Color.Gray
                If plotYN = 1 Then g.DrawString(CStr(k), myfont, brush, xx, yy)
            Next j
        Next ne
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closing the form ends the program if it is the startup form.
        Me.Close()
    End Sub

End Class
