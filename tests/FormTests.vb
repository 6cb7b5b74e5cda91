''' <summary>
''' Checks the form just after it opens on a fresh copy of the sample, and again after OpenEntered
''' has chosen mode 1 and confirmed, comparing the sizes it writes into its text boxes.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub StartTakesGraphicsAndFillsCommand()
        Using f = OpenSample()
            Assert.NotNull(f.g)
            Assert.Equal("Delaunay三角形網格自動生成  ", f.tb_command.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EnterReadsSampleSizes()
        Using f = OpenEntered()
            ' Every box is compared as text, in the same order as the expected array, and the
            ' command line's status message comes last.
            Assert.Equal({"50", "24", "95", "4", "173", "7", "6", "3", "2", "確定基本資料"},
                {f.tb_outboundN.Text, f.tb_innboundN.Text, f.tb_innerNodeN.Text, f.tb_point.Text, f.tb_totalN.Text,
                 f.tb_Ny.Text, f.tb_Nx.Text, f.tb_layoutline.Text, f.tb_nin.Text, f.tb_command1.Text})
        End Using
    End Sub
End Class
