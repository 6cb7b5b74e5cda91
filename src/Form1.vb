' Form1 is a Windows Forms window that holds its designer controls and a large pool of public
' fields. The fields cover drawing objects, counters, node coordinate arrays, integer connectivity
' tables and line data arrays, and any code in the form can read or change them. The constructor
' builds the controls first. Dispose then frees the designer components before handing off to the
' base form. Most arrays are declared without bounds, so they stay Nothing until code sizes them
' with ReDim.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run here, because it is what assigns the WithEvents control
    ''' fields below; until it runs they are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form still releases its window handle even if
        ' disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so only the managed
            ' container is skipped. The container is also Nothing when the designer added no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents lets handlers attach to these controls with Handles clauses. Being Friend
    ''' lets any code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Label32 As Label
    Friend WithEvents tb_kcm As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents tb_maxall As TextBox
    Friend WithEvents Bt_SurfaceOrBed As Button
    Friend WithEvents Label34 As Label
    Friend WithEvents tb_Nx As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents tb_Ny As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Button1 As Button

    ''' <summary>
    ''' This stays Nothing until some method assigns a Graphics surface, so any drawing must happen
    ''' after that assignment.
    ''' </summary>
    Public g As Graphics
    ''' <summary>
    ''' These drawing objects are built by field initializers, which run before the constructor body
    ''' calls InitializeComponent.
    ''' </summary>
    Public brush As SolidBrush = New SolidBrush(Color.Red)
    Public pen As Pen = New Pen(Color.Black, 2)
    ''' <summary>
    ''' The font is held as Object, so callers can use it as a Font only through a cast or late
    ''' binding.
    ''' </summary>
    Public myfont As Object = New Font("Century", 8, FontStyle.Italic)
    ''' <summary>
    ''' All of these are form-level fields that start at 0 and are shared by every method. If one
    ''' method calls another that reuses a name such as i or k, the caller's value is overwritten.
    ''' </summary>
    Public xc, yc, crtx, crty As Integer
    Public Nx, Ny As Integer
    Public NxGrid, NyGrid As Integer
    Public iDelaunay As Integer
    Public dot As Integer = 1
    Public x_length As Double
    Public y_length As Double
    Public Xscale As Double
    Public Yscale As Double
    Public x1, x2, y1, y2 As Double
    Public xx, yy, depStart As Double
    Public str As String
    Public kbd1, kcm1, lte1, kte1, ked1, nelm1, inp As Integer
    ''' <summary>
    ''' Names like p, q, i, j and k are ordinary instance fields, not locals, so nested loops in
    ''' different methods that use them interfere with each other.
    ''' </summary>
    Public p, q, jnode, it, ivert, kbd, kcm, lte, NT21, ked, nin, NODE, ipick, ipoly, isearch, istart, iend, iNeibor, ipush, i, j, k, nb, np, nq, ma, mb, mc, ms, mp, loc, topstack, maxstk, Nt As Integer
    Public v1, v2, v3, iedge, erA, erB, erL, iswap, ia, ib, jjj, ik, jk, ja, jb, mstk, nbr, df, ielm, jelm, kelm, min As Integer
    Public jr, npa, npb, nta, ntb, ltj, lhn, nte, jg, vx, ips, ipg, va, vb, jvx, nnpl, nbs, ix, ncount, neibo As Integer
    Public kk, jl1, jl2, jl3, jr1, jr2, jr3, v4, jz, js, ndiv, neib, plotYN, lelm, kp, kedg, ledg, inb, ka, kb, la, lb As Integer
    Public itera, j1, j2, j3, j4, NELM, v, jn, ie1, ie2, ie3, ADia, ADib, inn1, inn2, ien1, ien2, nelt, ne As Integer
    Public kxx1, kyy1, kxx2, kyy2, kxx3, kyy3, kxx4, kyy4, tmp, hsize, vsize, node1, node2, node3, node4 As Integer
    Public check, m, n, kxi, kxf, kyi, kyf, axis As Integer
    Public xtemp, ytemp, eps_num0 As Integer
    Public ii, ij, jj, x_plot, y_plot, xpr1, ypr1, xpr2, ypr2, xpr3, ypr3, xpr4, ypr4, ni_depth, nj_depth, xgenten, ygenten As Integer
    Public crtgx, crtgy, xcmin, xcmax, ycmin, ycmax, tmp1, near, xx1, yy1, xx2, yy2, ppx, ppy, en As Integer
    Public place As Boolean
    ''' <summary>
    ''' This and the following initializers give the only non-zero defaults among these numeric
    ''' fields; dot is set to 1 in the same way above.
    ''' </summary>
    Public alpha As Double = 3
    Public pi As Double = Math.PI
    ''' <summary>
    ''' This works only because field initializers run in declaration order. pi is already about
    ''' 3.14159, so pi2 becomes about 6.28318; if the two lines were swapped, pi2 would be 0.
    ''' </summary>
    Public pi2 As Double = pi * 2
    Public xmin, xmax, ymin, ymax, rax, ray, dmax, pxx, pyy, gx, gy, ar, zp, cgrax, cgray, area1, area2, range As Double
    Public px1, py1, px2, py2, px3, py3, px4, py4, tmp2, ppz As Double
    Public dltd, delta, xg, yg, xs, ys, xp, yp, xa, ya, xb, yb, see, pxa, pya, pxb, pyb, pxc, pyc, px12, py12, px23, py23, pl12, pl23 As Double
    Public dpp, eps, eps0, epl, xx4, yy4, xc4, yc4, indexXY, amean, amin, amax, r1, r2, griddata, z_xy, ds As Double
    Public sqarea, long_chart, lati_chart, long_diag, lati_diag, mscale, dep, depth_xy As Double
    Public xkgein, ykgein, dx, dy, xj, xtmp, ytmp, s, xxl, yyl As Double
    Public procedure, xy_z As Double
    Public ix_length, ppx1, ppy1, i_nin, Counter As Integer
    Public ir, il As Integer
    Public FileName, Mapname, fname2, fname3, Harbor, Dirname, chart, dir, fname1, fname0, fname4, fname5, fname6, fname7, fname8, fname9 As String
    Public xc1, yc1, plusPoint, dkiii, ix1, iy1, ix2, iy2, AA, BB, CC, DD, dki, dkii, xi, yi, kx1, ky1, kx2, ky2, kx3, ky3, kx4, ky4, kxx, kyy As Integer
    Public SurfaceOrBed As Integer

    ''' <summary>
    ''' These are Strings, so any numeric use needs a conversion.
    ''' </summary>
    Public D, num_area, ratio As String
    Public substr() As String
    ''' <summary>
    ''' This two-dimensional table and the others below are unsized, and indexing them before a
    ''' ReDim throws NullReferenceException.
    ''' </summary>
    Public Depth(,) As Double
    Public AD(,) As Integer
    Public ihen(,) As Integer
    Public kakom(,) As Integer
    Public iena(,) As Integer
    Public ienb(,) As Integer
    Public enb(,) As Integer
    Public jeea(,) As Integer
    Public jeeb(,) As Integer
    Public VV(,) As Integer
    Public nei(,) As Integer
    Public mVV(,) As Integer

    Public innerN() As Integer
    Public Mesh(,) As Integer

    Public ic As Integer
    Public id() As Integer
    Public nsra() As Integer
    Public nsrb() As Integer
    Public jhen() As Integer
    Public iad() As Integer
    Public jstack() As Integer
    Public matno() As Integer
    Public khen() As Integer
    Public jnb() As Integer
    Public ikp As Integer
    Public areaNo() As Integer
    Public nedg() As Integer
    Public kstack() As Integer
    Public stack() As Integer
    Public kv() As Integer
    Public ibr() As Integer
    Public adres() As Integer
    Public fix() As Integer
    Public mapp() As Integer
    Public list() As Integer
    Public ien(,) As Integer
    Public jee(,) As Integer
    ''' <summary>
    ''' Declaring with bound 3 gives four elements, indexes 0 to 3, created with the form instance;
    ''' the same holds for jkp and pl.
    ''' </summary>
    Public mkp(3) As Integer
    Public jkp(3) As Integer
    Public jswap As Integer

    Public gridDepth(,) As Double
    Public angl() As Double
    Public delx() As Double
    Public datax() As Double
    Public datay() As Double
    Public area() As Double
    Public dis, c1, c2, indexD, zz, cutoff As Double
    Public ave As Double
    Public pl(3) As Double

    Public contourline As Integer
    Public layoutline As Integer
    Public quaydepthline As Integer

    Public xr_a, yr_a, tx, ty As Double
    Public xtmp1, ytmp1, xtmp2, ytmp2, x_ref, y_ref As Double
    Public distance As Double

    ''' <summary>
    ''' These counts start at 0 and are not tied to the array lengths, so the code that fills the
    ''' arrays must keep them consistent.
    ''' </summary>
    Public totalN As Integer
    Public outerboundN As Integer
    Public pseudoN1 As Integer
    Public pseudoN2 As Integer
    Public harborN3 As Integer
    Public pseudoN4 As Integer
    Public innboundtotalN As Integer
    Public innertotalN As Integer
    Public innerNodeN As Integer
    Public pointN As Integer
    Public boundtotalN As Integer
    Public innerboundtotalN As Integer

    ''' <summary>
    ''' These upper limits also start at 0 until some code sets them.
    ''' </summary>
    Public maxlayoutline As Integer
    Public Maxnode As Integer
    Public Maxbound As Integer
    Public Maxcounterline As Integer
    Public MaxPointN As Integer
    Public MaxcounterN As Integer
    Public MaxAll As Integer

    ''' <summary>
    ''' These coordinate arrays start as Nothing and must be sized before use.
    ''' </summary>
    Public x() As Double
    Public y() As Double
    Public z() As Double
    Public innerboundN() As Integer
    Public outerboundNo() As Integer
    ''' <summary>
    ''' This is two-dimensional, unlike the one-dimensional innerboundN and outerboundNo beside it.
    ''' </summary>
    Public innerboundNo(,) As Integer

    Public x_point() As Double
    Public y_point() As Double
    Public pointNo() As Double
    Public z_point() As Double
    Public layout_dki() As Integer
    Public contour_dki() As Integer
    Public quaydepth_dki() As Integer
    Public innerbound_dki() As Integer

    ''' <summary>
    ''' These two-dimensional Double tables, like the contour and quaydepth sets, each use two
    ''' indexes per value, and all three arrays of a set must be sized before any of them is
    ''' written.
    ''' </summary>
    Public x_layout(,) As Double
    Public y_layout(,) As Double
    Public z_layout(,) As Double
    Public x_contour(,) As Double
    Public y_contour(,) As Double
    Public z_contour(,) As Double

    Public innerNodeNo() As Integer
    Public x_innBound(,) As Double
    Public y_innBound(,) As Double
    Public z_innBound(,) As Double
    ''' <summary>
    ''' The outer boundary data is one-dimensional, unlike the two-dimensional inner boundary arrays
    ''' above it.
    ''' </summary>
    Public outerbound() As Double
    Public x_outBound() As Double
    Public y_outBound() As Double
    Public z_outBound() As Double
    Public x_innNode() As Double
    Public y_innNode() As Double
    Public z_innNode() As Double

    ''' <summary>
    ''' This set follows the same shape as the layout and contour tables and likewise starts
    ''' unsized.
    ''' </summary>
    Public x_quaydepth(,) As Double
    Public y_quaydepth(,) As Double
    Public z_quaydepth(,) As Double


End Class
