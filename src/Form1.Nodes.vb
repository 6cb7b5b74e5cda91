' Loads one mesh's node data from a set of text files named after Mapname and draws it on the
' shared Graphics g. NodeGenData fills the coordinate and numbering arrays. Node_plot_Click calls
' it and plots each node group in its own colour. ContourLayoutPlot redraws the background grid,
' the layout lines and the depth contours. SurfaceOrBed picks the _surface or _bed variant of each
' file name, and all counts, arrays and drawing objects are form-level state, so ContourLayoutPlot
' relies on Nx and Ny left by an earlier NodeGenData call.
Imports System.IO.Path
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the combined node file first, then the per-group files. LineInput reads one line at a
    ''' time, so each file must hold its lines in exactly the order these loops take them, and a
    ''' file with fewer lines than its counts demand raises an end-of-file error. Every value comes
    ''' from the first comma field (or the first three for coordinates) through Val, so a blank or
    ''' non-numeric field yields 0.
    ''' </summary>
    Private Sub NodeGenData()
        tb_command.Text = "內外邊界全部及內部節點"

        ' A SurfaceOrBed value other than 1 or 2 sets no name here, so fname2 keeps whatever it
        ' held before.
        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".totalNode_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".totalNode_bed"
        End If
        ' The header is eleven single-value lines in fixed order: nin, outerboundN,
        ' innboundtotalN, innerNodeN, pointN, quaydepthline, pseudoN1, pseudoN2, quaydepth_dki(1),
        ' pseudoN4 and finally Ny.
        FileOpen(2, fname2, OpenMode.Input)
        str = LineInput(2)
        substr = Split(str, ",")
        nin = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        outerboundN = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        innboundtotalN = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        innerNodeN = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        pointN = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        quaydepthline = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN1 = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN2 = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        quaydepth_dki(1) = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN4 = Val(substr(0))
        str = LineInput(2)
        substr = Split(str, ",")
        Ny = Val(substr(0))

        ' Ny must be at least 2. Example: crty 600 and Ny 21 give dy 30; with x_length/y_length
        ' 1.5, dx is 45, crtx 900 gives Nx = 900 \ 45 + 1 = 21, and dx is then reset to 900 / 20
        ' = 45 so the columns span crtx exactly.
        dy = crty / (Ny - 1)
        dx = dy * (x_length / y_length)
        ' Math.Round is applied to dx before the integer division. For example, dx 44.6 rounds to
        ' 45, so crtx 900 gives 900 \ 45 + 1 = 21 columns.
        Nx = crtx \ Round(dx) + 1
        dx = crtx / (Nx - 1)

        harborN3 = quaydepth_dki(1)

        ' quaydepth_dki(2) onward follow the header, one line each. Entry i + 1 holds the point
        ' count of inner boundary i, which is why the later loops over nin index quaydepth_dki(i +
        ' 1).
        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                str = LineInput(2)
                substr = Split(str, ",")
                quaydepth_dki(i) = Val(substr(0))
            Next
        End If

        ' These totals fix the layout of the combined x, y, z arrays: outer boundary first, then
        ' the inner boundaries, then the inner nodes, then the points.
        boundtotalN = outerboundN + innboundtotalN
        innertotalN = innerNodeN + pointN
        totalN = boundtotalN + innertotalN

        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            outerboundNo(i) = Val(substr(0))
        Next

        ' Rows of innerboundNo are filled as i - 1, so row 1 takes quaydepth_dki(2) entries. The
        ' per-boundary number files read further down replace these values.
        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                For dki = 1 To quaydepth_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    innerboundNo(i - 1, dki) = Val(substr(0))
                Next
            Next
        End If

        If innerNodeN <> 0 Then
            For i = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                innerNodeNo(i) = Val(substr(0))
            Next
        End If

        If pointN <> 0 Then
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                pointNo(i) = Val(substr(0))
            Next
        End If

        ' Coordinates come after all the number blocks and in the same group order, three comma
        ' fields per line.
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            x(i) = Val(substr(0))
            y(i) = Val(substr(1))
            z(i) = Val(substr(2))
        Next

        ' Inner boundaries are packed one after another after the outer ones, with ii carrying the
        ' running offset. With outerboundN 40 and boundary sizes 10 and 6, boundary 1 fills
        ' indexes 41 to 50 and boundary 2 fills 51 to 56. Inner nodes then start at outerboundN +
        ' innboundtotalN, so that total must equal the sum of the boundary sizes.
        If nin <> 0 Then
            tmp = outerboundN
            ii = 0
            For i = 1 To nin
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x(ii + dki + tmp) = Val(substr(0))
                    y(ii + dki + tmp) = Val(substr(1))
                    z(ii + dki + tmp) = Val(substr(2))
                Next
                ii += quaydepth_dki(i + 1)
            Next
        End If

        If innerNodeN <> 0 Then
            tmp = outerboundN + innboundtotalN
            For i = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                x(i + tmp) = Val(substr(0))
                y(i + tmp) = Val(substr(1))
                z(i + tmp) = Val(substr(2))
            Next
        End If

        If pointN <> 0 Then
            tmp = outerboundN + innboundtotalN + innerNodeN
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                x(i + tmp) = Val(substr(0))
                y(i + tmp) = Val(substr(1))
                z(i + tmp) = Val(substr(2))
            Next
        End If
        FileClose(2)
        '---------------- 讀取全部外邊界座標值 ----------------

        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".outerBound_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".outerBound_bed"
        End If

        ' The outer boundary coordinates are read again into their own arrays from a separate
        ' file, which needs at least outerboundN lines.
        FileOpen(2, fname2, OpenMode.Input)
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            x_outBound(i) = Val(substr(0))
            y_outBound(i) = Val(substr(1))
            z_outBound(i) = Val(substr(2))
        Next
        FileClose(2)

        '---------------------- 讀取外邊界編號-----------------------

        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".outerBound_No_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".outerBound_No_bed"
        End If

        ' These numbers replace the outerboundNo values taken from the combined file.
        FileOpen(2, fname2, OpenMode.Input)
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            outerboundNo(i) = Val(substr(0))
        Next
        FileClose(2)

        '---------------------- 讀取全部內邊界座標值-----------------------
        If nin <> 0 Then
            For i = 1 To nin
                ' Assigning the integer to str turns it into the boundary's file suffix, for
                ' example Mapname_2.innerBound_surface for boundary 2.
                str = i
                If SurfaceOrBed = 1 Then
                    fname2 = Mapname & "_" & str & ".innerBound_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname2 = Mapname & "_" & str & ".innerBound_bed"
                End If
                FileOpen(2, fname2, OpenMode.Input)
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_innBound(i, dki) = Val(substr(0))
                    y_innBound(i, dki) = Val(substr(1))
                    z_innBound(i, dki) = Val(substr(2))
                Next
                FileClose(2)
            Next
        End If

        '---------------------- 讀取內邊界編號-----------------------
        If nin <> 0 Then
            For i = 1 To nin
                str = i
                If SurfaceOrBed = 1 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_bed"
                End If
                ' This uses file number 3 and fname3, while fname2 keeps the last coordinate file
                ' name.
                FileOpen(3, fname3, OpenMode.Input)
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(3)
                    substr = Split(str, ",")
                    innerboundNo(i, dki) = Val(substr(0))
                Next
                FileClose(3)
            Next
        End If

        '---------------- 讀取全部內部節點座標值 ----------------
        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".innerNode_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".innerNode_bed"
        End If

        ' The file is opened even when innerNodeN is zero. The loop then reads no lines.
        FileOpen(2, fname2, OpenMode.Input)
        For j = 1 To innerNodeN
            str = LineInput(2)
            substr = Split(str, ",")
            x_innNode(j) = Val(substr(0))
            y_innNode(j) = Val(substr(1))
            z_innNode(j) = Val(substr(2))
        Next
        FileClose(2)

        '---------------- 讀取內部節點編號 ----------------
        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".innerNode_No_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".innerNode_No_bed"
        End If
        FileOpen(2, fname2, OpenMode.Input)
        For i = 1 To innerNodeN
            str = LineInput(2)
            substr = Split(str, ",")
            innerNodeNo(i) = Val(substr(0))
        Next
        FileClose(2)

        '---------------- 讀取內部點座標 ----------------
        If pointN <> 0 Then
            If SurfaceOrBed = 1 Then
                fname2 = Mapname & ".innerPoint_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname2 = Mapname & ".innerPoint_bed"
            End If
            ' Each point file starts with its own count line, which overwrites pointN. The count
            ' in the point file, not the one in the combined file, therefore decides how many
            ' points are read here and plotted later. The enclosing test still uses the combined
            ' file's value.
            FileOpen(2, fname2, OpenMode.Input)
            str = LineInput(2)
            substr = Split(str, ",")
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                x_point(i) = Val(substr(0))
                y_point(i) = Val(substr(1))
                z_point(i) = Val(substr(2))
            Next
            FileClose(2)
            '---------------- 讀取內部點編號 ----------------
            If SurfaceOrBed = 1 Then
                fname3 = Mapname & ".innerPoint_No_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname3 = Mapname & ".innerPoint_No_bed"
            End If
            FileOpen(3, fname3, OpenMode.Input)
            str = LineInput(3)
            substr = Split(str, ",")
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(3)
                substr = Split(str, ",")
                pointNo(i) = Val(substr(0))
            Next
            FileClose(3)
        End If

    End Sub


    ''' <summary>
    ''' Reloads all node data from disk on every click before drawing over whatever is already on g.
    ''' </summary>
    Private Sub Node_plot_Click(sender As Object, e As EventArgs) Handles Node_plot.Click

        NodeGenData()

        ' InputBox returns an empty string on Cancel. If the user then declines to quit, Val of
        ' the blank gives 0, so nodes are drawn without numbers.
        str = InputBox("是否顯示節點編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        plotYN = Val(str)
        ' Only 1 and 0 set the marker size. Any other number leaves dot as it was and draws no
        ' labels.
        If plotYN = 1 Then dot = 2
        If plotYN = 0 Then dot = 5

        '---------------- 繪出外邊界節點 ----------------
        brush.Color = Color.Blue
        ' Coordinates are used directly as pixel positions, each being the top-left corner of a
        ' dot-sized ellipse. Outer nodes are labelled with their index i in the combined arrays.
        For i = 1 To outerboundN
            ppx = x(i)
            ppy = y(i)
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then g.DrawString(i, myfont, brush, ppx, ppy)
        Next

        '---------------- 繪出堤內邊界節點 ----------------
        If nin <> 0 Then
            ' Inner boundaries keep the same blue brush and take their points from x_innBound and
            ' y_innBound. Their labels come from innerboundNo, as loaded from the per-boundary
            ' number files.
            For i = 1 To nin
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki)
                    ppy = y_innBound(i, dki)
                    g.FillEllipse(brush, ppx, ppy, dot, dot)
                    If plotYN = 1 Then g.DrawString(innerboundNo(i, dki), myfont, brush, ppx, ppy)
                Next
            Next
        End If

        '---------------- 繪出內部節點 ----------------
        If innerNodeN <> 0 Then
            ' Inner node labels are dki + boundtotalN, the node's index in the combined arrays,
            ' not the innerNodeNo values read from file.
            tmp = boundtotalN
            brush.Color = Color.Brown
            For dki = 1 To innerNodeN
                ppx = x_innNode(dki)
                ppy = y_innNode(dki)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                If plotYN = 1 Then g.DrawString(dki + tmp, myfont, brush, ppx, ppy)
            Next
        End If

        '---------------- 繪出內部點 ----------------
        If pointN <> 0 Then
            ' Point labels likewise continue the combined numbering after the inner nodes. pointN
            ' here is the count taken from the point file.
            tmp = outerboundN + innboundtotalN + innerNodeN
            brush.Color = Color.Green
            For dki = 1 To pointN
                ppx = x_point(dki)
                ppy = y_point(dki)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                If plotYN = 1 Then g.DrawString(dki + tmp, myfont, brush, ppx, ppy)
            Next
        End If

        tb_command1.Text = "完成節點繪圖"
    End Sub

    ''' <summary>
    ''' Clears the picture, draws the background grid, and then reads and draws each layout line and
    ''' each contour from its own numbered file.
    ''' </summary>
    Private Sub ContourLayoutPlot()
        g.Clear(PictureBox1.BackColor)
        pen.Color = Color.LightGray
        pen.Width = 1
        ' The spacing crtx / (Nx - 1) equals the dx that NodeGenData derived, so the vertical
        ' lines fall on node columns. Nx and Ny must already hold values greater than 1.
        For ix = 0 To Nx - 1
            xi = ix * crtx / (Nx - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next
        For j As Integer = 0 To Ny - 1
            yi = j * crty / (Ny - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next
        If layoutline <> 0 Then
            pen.Width = 2
            pen.Color = Color.Gray
            ' Each layout line i is read from Mapname_i.layout with layout_dki(i) points. The same
            ' file numbers are reused, so each file is closed before the next opens.
            For i = 1 To layoutline
                str = i
                fname6 = Mapname & "_" & str & ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_layout(i, dki) = Val(substr(0))
                    y_layout(i, dki) = Val(substr(1))
                Next
                FileClose(2)
                ' Starting at 2 joins each point to the one before it, so the result is an open
                ' polyline. A layout with a single point draws nothing.
                For dki = 2 To layout_dki(i)
                    ix1 = x_layout(i, dki - 1)
                    iy1 = y_layout(i, dki - 1)
                    ix2 = x_layout(i, dki)
                    iy2 = y_layout(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next
            Next
        End If

        '-----------------------------------------------------------
        '             Draw the Contours
        '-----------------------------------------------------------
        If contourline <> 0 Then
            pen.Width = 1
            dot = 2
            pen.Color = Color.LightGreen
            ' Contour files carry x, y and depth per line. The depth is kept in the contour arrays
            ' as well as in the working variables.
            For i = 1 To contourline
                str = i
                fname8 = Mapname & "_" & str & ".contour"
                FileOpen(2, fname8, OpenMode.Input)
                For dki = 1 To contour_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_contour(i, dki) = Val(substr(0))
                    y_contour(i, dki) = Val(substr(1))
                    z_contour(i, dki) = Val(substr(2))
                    D = z_contour(i, dki)
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)
                    ' Only the fifth point of a contour carries its depth label, drawn in blue
                    ' before the lines. A contour with fewer than five points gets no label.
                    If dki = 5 Then
                        brush.Color = Color.Blue
                        g.DrawString(D, myfont, brush, xc, yc)
                    End If
                Next
                FileClose(2)
                ' Consecutive contour points are joined in file order with the light green pen,
                ' leaving each contour open unless its file repeats the first point at the end.
                For dki = 2 To contour_dki(i)
                    ix1 = x_contour(i, dki - 1)
                    iy1 = y_contour(i, dki - 1)
                    ix2 = x_contour(i, dki)
                    iy2 = y_contour(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next
            Next
        End If

    End Sub

End Class
