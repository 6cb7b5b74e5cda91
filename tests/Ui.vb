' Shared by the tests: the form on a copy of the sample, and a timer that answers its dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    ''' <summary>Opens the form on a fresh copy of the sample, so its outputs stay out of the checkout.</summary>
    Function OpenSample() As TriangleMesh.Form1
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        FileIO.FileSystem.CopyDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../八斗子離岸堤"), dir)
        Dim f As New TriangleMesh.Form1()
        f.Show()
        f.Fname.Text = dir & "/八斗子離岸堤.jpg"
        f.Map.Text = dir & "/八斗子"
        Return f
    End Function

    ''' <summary>The sample, first changed by edit (given MAP) where there is one, after 選 定 answered 1 and 確 認.</summary>
    Function OpenEntered(Optional edit As Action(Of String) = Nothing) As TriangleMesh.Form1
        Dim f = OpenSample()
        If edit IsNot Nothing Then edit(f.Map.Text)
        Press(f.Bt_SurfaceOrBed, "1")
        f.Eenter.PerformClick()
        Return f
    End Function

    ''' <summary>The sample, changed by edit, after 確 認 and the mesh buttons 1, 2 and 3.</summary>
    Function OpenMeshed(Optional edit As Action(Of String) = Nothing) As TriangleMesh.Form1
        Dim f = OpenEntered(edit)
        f.Trimesh_Boundary.PerformClick()
        f.RemoveOut.PerformClick()
        f.TriSave.PerformClick()
        Return f
    End Function

    ''' <summary>Points the form's drawing at a bitmap, to read back what it draws.</summary>
    Function Canvas(f As TriangleMesh.Form1) As Bitmap
        Dim bmp As New Bitmap(450, 320)
        f.g = Graphics.FromImage(bmp)
        f.g.Clear(Color.White)
        Return bmp
    End Function

    ''' <summary>Clicks b and answers the dialogs it opens in turn: the text for an InputBox,
    ''' "Yes" or "No" for a MsgBox.</summary>
    Sub Press(b As Button, ParamArray replies() As String)
        Dim left As New Queue(Of String)(replies)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each d As Form In Application.OpenForms
                    If TypeOf d Is TriangleMesh.Form1 OrElse left.Count = 0 Then Continue For
                    Dim reply As String = left.Dequeue()
                    Dim box = d.Controls.OfType(Of TextBox).FirstOrDefault()
                    If box IsNot Nothing Then box.Text = reply : reply = "OK"
                    d.Controls.OfType(Of Button).First(Function(c) c.Text = reply).PerformClick()
                    Exit Sub
                Next
            End Sub
        t.Start()
        b.PerformClick()
        t.Dispose()
        Assert.Empty(left)
    End Sub
End Module
