Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New Label()
        PictureBox1 = New PictureBox()
        GridY = New TextBox()
        Label9 = New Label()
        GridX = New TextBox()
        Label8 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Map = New TextBox()
        Fname = New TextBox()
        Label5 = New Label()
        Eenter = New Button()
        Label19 = New Label()
        tb_command1 = New TextBox()
        tb_command = New TextBox()
        Label20 = New Label()
        Label21 = New Label()
        tb_node = New TextBox()
        Label22 = New Label()
        tb_x = New TextBox()
        tb_y = New TextBox()
        Label23 = New Label()
        tb_z = New TextBox()
        Label24 = New Label()
        Label25 = New Label()
        tb_outboundN = New TextBox()
        Label26 = New Label()
        tb_totalN = New TextBox()
        Label27 = New Label()
        tb_innerNodeN = New TextBox()
        Trimesh_Boundary = New Button()
        Triplot = New Button()
        RemoveOut = New Button()
        Label10 = New Label()
        Plot = New Button()
        Any = New Button()
        Label16 = New Label()
        Label17 = New Label()
        Folder = New TextBox()
        Label6 = New Label()
        Label7 = New Label()
        tb_point = New TextBox()
        TriSave = New Button()
        Node_plot = New Button()
        tb_layoutline = New TextBox()
        Label2 = New Label()
        Label15 = New Label()
        tb_innboundN = New TextBox()
        NeiborElm = New Button()
        Label28 = New Label()
        ADelm = New Button()
        tb_maxCounterline = New TextBox()
        Label29 = New Label()
        tb_Maxbound = New TextBox()
        Label30 = New Label()
        tb_maxlayoutline = New TextBox()
        Label31 = New Label()
        tb_maxall = New TextBox()
        Label11 = New Label()
        tb_MaxcounterN = New TextBox()
        Label12 = New Label()
        tb_MaxPointN = New TextBox()
        Label13 = New Label()
        tb_MaxNode = New TextBox()
        Label14 = New Label()
        Label18 = New Label()
        tb_nin = New TextBox()
        tb_lte = New TextBox()
        Label32 = New Label()
        tb_kcm = New TextBox()
        Label33 = New Label()
        Bt_SurfaceOrBed = New Button()
        Label34 = New Label()
        tb_Nx = New TextBox()
        Label35 = New Label()
        tb_Ny = New TextBox()
        Label36 = New Label()
        Label37 = New Label()
        Button1 = New Button()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' Label1
        Label1.AutoSize = True
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(482, 2)
        Label1.Margin = New Padding(5, 0, 5, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(839, 19)
        Label1.TabIndex = 0
        Label1.Text = "適用於海岸環境數值分析用三角形元素自動生成  mitadex   2023/05/26  Ver.2.0 2023/07/15"
        ' PictureBox1
        PictureBox1.Location = New Point(14, 25)
        PictureBox1.Margin = New Padding(5, 4, 5, 4)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(1500, 1000)
        PictureBox1.TabIndex = 1
        PictureBox1.TabStop = False
        ' GridY
        GridY.BackColor = SystemColors.Info
        GridY.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridY.Location = New Point(1821, 240)
        GridY.Margin = New Padding(2)
        GridY.Name = "GridY"
        GridY.Size = New Size(62, 27)
        GridY.TabIndex = 80
        GridY.Text = "免填"
        GridY.TextAlign = HorizontalAlignment.Center
        ' Label9
        Label9.AutoSize = True
        Label9.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label9.ForeColor = Color.Black
        Label9.Location = New Point(1751, 251)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(55, 16)
        Label9.TabIndex = 79
        Label9.Text = "NyGrid"
        ' GridX
        GridX.BackColor = SystemColors.Info
        GridX.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridX.Location = New Point(1821, 275)
        GridX.Margin = New Padding(2)
        GridX.Name = "GridX"
        GridX.Size = New Size(62, 27)
        GridX.TabIndex = 78
        GridX.Text = "免填"
        GridX.TextAlign = HorizontalAlignment.Center
        ' Label8
        Label8.AutoSize = True
        Label8.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label8.ForeColor = Color.Black
        Label8.Location = New Point(1764, 283)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(55, 16)
        Label8.TabIndex = 77
        Label8.Text = "NxGrid"
        ' Label4
        Label4.AutoSize = True
        Label4.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(1573, 185)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(175, 16)
        Label4.TabIndex = 72
        Label4.Text = "儲存檔名(不含副檔名):"
        ' Label3
        Label3.AutoSize = True
        Label3.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(1149, 38)
        Label3.Margin = New Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 20)
        Label3.TabIndex = 71
        ' Map
        Map.BackColor = SystemColors.Info
        Map.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Map.Location = New Point(1519, 207)
        Map.Margin = New Padding(2)
        Map.Name = "Map"
        Map.Size = New Size(364, 27)
        Map.TabIndex = 70
        Map.Text = "八斗子離岸堤/八斗子"
        ' Fname
        Fname.BackColor = SystemColors.Info
        Fname.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Fname.Location = New Point(1519, 151)
        Fname.Margin = New Padding(2)
        Fname.Name = "Fname"
        Fname.Size = New Size(364, 27)
        Fname.TabIndex = 69
        Fname.Text = "八斗子離岸堤/八斗子離岸堤.jpg"
        ' Label5
        Label5.AutoSize = True
        Label5.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(1308, 38)
        Label5.Margin = New Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(13, 20)
        Label5.TabIndex = 81
        Label5.Text = " "
        ' Eenter
        Eenter.BackColor = Color.Bisque
        Eenter.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Eenter.ForeColor = Color.Black
        Eenter.Location = New Point(1765, 59)
        Eenter.Margin = New Padding(2)
        Eenter.Name = "Eenter"
        Eenter.Size = New Size(84, 23)
        Eenter.TabIndex = 101
        Eenter.Text = "確  認"
        Eenter.UseVisualStyleBackColor = False
        ' Label19
        Label19.AutoSize = True
        Label19.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label19.ForeColor = Color.Black
        Label19.Location = New Point(1522, 795)
        Label19.Margin = New Padding(2, 0, 2, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(87, 16)
        Label19.TabIndex = 102
        Label19.Text = "執行工作："
        ' tb_command1
        tb_command1.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_command1.Location = New Point(1607, 788)
        tb_command1.Margin = New Padding(2)
        tb_command1.Name = "tb_command1"
        tb_command1.Size = New Size(276, 27)
        tb_command1.TabIndex = 103
        ' tb_command
        tb_command.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_command.Location = New Point(1607, 757)
        tb_command.Margin = New Padding(2)
        tb_command.Name = "tb_command"
        tb_command.Size = New Size(276, 27)
        tb_command.TabIndex = 105
        ' Label20
        Label20.AutoSize = True
        Label20.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label20.ForeColor = Color.Black
        Label20.Location = New Point(1522, 763)
        Label20.Margin = New Padding(2, 0, 2, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(87, 16)
        Label20.TabIndex = 104
        Label20.Text = "執行項目："
        ' Label21
        Label21.AutoSize = True
        Label21.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label21.ForeColor = Color.Black
        Label21.Location = New Point(1522, 835)
        Label21.Margin = New Padding(2, 0, 2, 0)
        Label21.Name = "Label21"
        Label21.Size = New Size(87, 16)
        Label21.TabIndex = 106
        Label21.Text = "節點編號："
        ' tb_node
        tb_node.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_node.Location = New Point(1607, 828)
        tb_node.Margin = New Padding(2)
        tb_node.Name = "tb_node"
        tb_node.Size = New Size(76, 28)
        tb_node.TabIndex = 107
        tb_node.TextAlign = HorizontalAlignment.Center
        ' Label22
        Label22.AutoSize = True
        Label22.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label22.ForeColor = Color.Black
        Label22.Location = New Point(1537, 865)
        Label22.Margin = New Padding(2, 0, 2, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(71, 16)
        Label22.TabIndex = 108
        Label22.Text = "x 座標："
        ' tb_x
        tb_x.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_x.Location = New Point(1607, 859)
        tb_x.Margin = New Padding(2)
        tb_x.Name = "tb_x"
        tb_x.Size = New Size(76, 28)
        tb_x.TabIndex = 109
        tb_x.TextAlign = HorizontalAlignment.Center
        ' tb_y
        tb_y.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_y.Location = New Point(1607, 891)
        tb_y.Margin = New Padding(2)
        tb_y.Name = "tb_y"
        tb_y.Size = New Size(76, 28)
        tb_y.TabIndex = 111
        tb_y.TextAlign = HorizontalAlignment.Center
        ' Label23
        Label23.AutoSize = True
        Label23.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label23.ForeColor = Color.Black
        Label23.Location = New Point(1538, 897)
        Label23.Margin = New Padding(2, 0, 2, 0)
        Label23.Name = "Label23"
        Label23.Size = New Size(71, 16)
        Label23.TabIndex = 110
        Label23.Text = "y 座標："
        ' tb_z
        tb_z.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_z.Location = New Point(1607, 923)
        tb_z.Margin = New Padding(2)
        tb_z.Name = "tb_z"
        tb_z.Size = New Size(76, 28)
        tb_z.TabIndex = 113
        tb_z.TextAlign = HorizontalAlignment.Center
        ' Label24
        Label24.AutoSize = True
        Label24.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label24.ForeColor = Color.Black
        Label24.Location = New Point(1553, 929)
        Label24.Margin = New Padding(2, 0, 2, 0)
        Label24.Name = "Label24"
        Label24.Size = New Size(55, 16)
        Label24.TabIndex = 112
        Label24.Text = "水深："
        ' Label25
        Label25.AutoSize = True
        Label25.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label25.ForeColor = Color.Black
        Label25.Location = New Point(1687, 834)
        Label25.Margin = New Padding(2, 0, 2, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(119, 16)
        Label25.TabIndex = 114
        Label25.Text = "外部邊界點數："
        ' tb_outboundN
        tb_outboundN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_outboundN.Location = New Point(1801, 830)
        tb_outboundN.Margin = New Padding(2)
        tb_outboundN.Name = "tb_outboundN"
        tb_outboundN.Size = New Size(56, 27)
        tb_outboundN.TabIndex = 115
        tb_outboundN.TextAlign = HorizontalAlignment.Center
        ' Label26
        Label26.AutoSize = True
        Label26.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label26.ForeColor = Color.Black
        Label26.Location = New Point(2103, 958)
        Label26.Margin = New Padding(2, 0, 2, 0)
        Label26.Name = "Label26"
        Label26.Size = New Size(103, 16)
        Label26.TabIndex = 116
        Label26.Text = "全部節點數："
        ' tb_totalN
        tb_totalN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_totalN.Location = New Point(1802, 955)
        tb_totalN.Margin = New Padding(2)
        tb_totalN.Name = "tb_totalN"
        tb_totalN.Size = New Size(56, 27)
        tb_totalN.TabIndex = 117
        tb_totalN.TextAlign = HorizontalAlignment.Center
        ' Label27
        Label27.AutoSize = True
        Label27.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label27.ForeColor = Color.Black
        Label27.Location = New Point(1703, 896)
        Label27.Margin = New Padding(2, 0, 2, 0)
        Label27.Name = "Label27"
        Label27.Size = New Size(103, 16)
        Label27.TabIndex = 118
        Label27.Text = "內部格點數："
        ' tb_innerNodeN
        tb_innerNodeN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_innerNodeN.Location = New Point(1802, 893)
        tb_innerNodeN.Margin = New Padding(2)
        tb_innerNodeN.Name = "tb_innerNodeN"
        tb_innerNodeN.Size = New Size(56, 27)
        tb_innerNodeN.TabIndex = 119
        tb_innerNodeN.TextAlign = HorizontalAlignment.Center
        ' Trimesh_Boundary
        Trimesh_Boundary.BackColor = Color.MistyRose
        Trimesh_Boundary.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Trimesh_Boundary.ForeColor = Color.Blue
        Trimesh_Boundary.Location = New Point(1545, 613)
        Trimesh_Boundary.Margin = New Padding(2)
        Trimesh_Boundary.Name = "Trimesh_Boundary"
        Trimesh_Boundary.Size = New Size(147, 26)
        Trimesh_Boundary.TabIndex = 128
        Trimesh_Boundary.Text = "1.邊界三角形元素"
        Trimesh_Boundary.TextAlign = ContentAlignment.MiddleLeft
        Trimesh_Boundary.UseVisualStyleBackColor = False
        ' Triplot
        Triplot.BackColor = Color.LightSalmon
        Triplot.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Triplot.ForeColor = Color.Blue
        Triplot.ImageAlign = ContentAlignment.MiddleLeft
        Triplot.Location = New Point(1545, 710)
        Triplot.Margin = New Padding(2)
        Triplot.Name = "Triplot"
        Triplot.Size = New Size(147, 28)
        Triplot.TabIndex = 129
        Triplot.Text = "4.三角形繪圖"
        Triplot.TextAlign = ContentAlignment.MiddleLeft
        Triplot.UseVisualStyleBackColor = False
        ' RemoveOut
        RemoveOut.BackColor = Color.Salmon
        RemoveOut.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        RemoveOut.ForeColor = Color.Blue
        RemoveOut.Location = New Point(1545, 644)
        RemoveOut.Margin = New Padding(2)
        RemoveOut.Name = "RemoveOut"
        RemoveOut.Size = New Size(147, 33)
        RemoveOut.TabIndex = 139
        RemoveOut.Text = "2.去除不要三角形"
        RemoveOut.TextAlign = ContentAlignment.MiddleLeft
        RemoveOut.UseVisualStyleBackColor = False
        ' Label10
        Label10.AutoSize = True
        Label10.Font = New Font("標楷體", 14.25F, FontStyle.Regular, GraphicsUnit.Point)
        Label10.ForeColor = Color.Black
        Label10.Location = New Point(1545, 590)
        Label10.Margin = New Padding(2, 0, 2, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(169, 19)
        Label10.TabIndex = 141
        Label10.Text = "4.三角形元素建立"
        ' Plot
        Plot.BackColor = Color.PeachPuff
        Plot.Font = New Font("標楷體", 14.25F, FontStyle.Regular, GraphicsUnit.Point)
        Plot.Location = New Point(1535, 546)
        Plot.Margin = New Padding(2)
        Plot.Name = "Plot"
        Plot.Size = New Size(117, 28)
        Plot.TabIndex = 201
        Plot.Text = "3.地形繪圖"
        Plot.TextAlign = ContentAlignment.MiddleLeft
        Plot.UseVisualStyleBackColor = False
        ' Any
        Any.BackColor = Color.Turquoise
        Any.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Any.Location = New Point(1762, 546)
        Any.Margin = New Padding(2)
        Any.Name = "Any"
        Any.Size = New Size(107, 28)
        Any.TabIndex = 202
        Any.Text = "任意點水深"
        Any.UseVisualStyleBackColor = False
        ' Label16
        Label16.AutoSize = True
        Label16.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label16.Location = New Point(1562, 129)
        Label16.Margin = New Padding(2, 0, 2, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(191, 16)
        Label16.TabIndex = 216
        Label16.Text = " 輸入海圖檔名及完整路徑"
        ' Label17
        Label17.AutoSize = True
        Label17.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label17.ForeColor = Color.Black
        Label17.Location = New Point(1571, 102)
        Label17.Margin = New Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(71, 16)
        Label17.TabIndex = 217
        Label17.Text = "數據夾名"
        ' Folder
        Folder.BackColor = SystemColors.Info
        Folder.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Folder.Location = New Point(1646, 95)
        Folder.Margin = New Padding(2)
        Folder.Name = "Folder"
        Folder.Size = New Size(237, 27)
        Folder.TabIndex = 218
        Folder.Text = "八斗子離岸堤"
        ' Label6
        Label6.AutoSize = True
        Label6.Font = New Font("標楷體", 14.25F, FontStyle.Regular, GraphicsUnit.Point)
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(1572, 63)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(189, 19)
        Label6.TabIndex = 219
        Label6.Text = "2.輸入下列各項後按"
        ' Label7
        Label7.AutoSize = True
        Label7.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(1687, 924)
        Label7.Margin = New Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(119, 16)
        Label7.TabIndex = 222
        Label7.Text = "內部加強點數："
        ' tb_point
        tb_point.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_point.Location = New Point(1801, 924)
        tb_point.Margin = New Padding(2)
        tb_point.Name = "tb_point"
        tb_point.Size = New Size(56, 27)
        tb_point.TabIndex = 223
        tb_point.TextAlign = HorizontalAlignment.Center
        ' TriSave
        TriSave.BackColor = Color.SandyBrown
        TriSave.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        TriSave.Location = New Point(1545, 675)
        TriSave.Margin = New Padding(2)
        TriSave.Name = "TriSave"
        TriSave.Size = New Size(147, 31)
        TriSave.TabIndex = 224
        TriSave.Text = "3.三角形存檔"
        TriSave.TextAlign = ContentAlignment.MiddleLeft
        TriSave.UseVisualStyleBackColor = False
        ' Node_plot
        Node_plot.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Node_plot.ForeColor = Color.DarkRed
        Node_plot.Location = New Point(1657, 546)
        Node_plot.Margin = New Padding(2)
        Node_plot.Name = "Node_plot"
        Node_plot.Size = New Size(86, 28)
        Node_plot.TabIndex = 225
        Node_plot.Text = "節點繪圖"
        Node_plot.UseVisualStyleBackColor = True
        ' tb_layoutline
        tb_layoutline.BackColor = SystemColors.Info
        tb_layoutline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_layoutline.Location = New Point(1821, 379)
        tb_layoutline.Margin = New Padding(2)
        tb_layoutline.Name = "tb_layoutline"
        tb_layoutline.Size = New Size(62, 27)
        tb_layoutline.TabIndex = 229
        tb_layoutline.Text = "免填"
        tb_layoutline.TextAlign = HorizontalAlignment.Center
        ' Label2
        Label2.AutoSize = True
        Label2.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(1746, 382)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(71, 16)
        Label2.TabIndex = 228
        Label2.Text = "港形線數"
        ' Label15
        Label15.AutoSize = True
        Label15.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label15.ForeColor = Color.Black
        Label15.Location = New Point(1687, 864)
        Label15.Margin = New Padding(2, 0, 2, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(119, 16)
        Label15.TabIndex = 230
        Label15.Text = "內部邊岸點數："
        ' tb_innboundN
        tb_innboundN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_innboundN.Location = New Point(1801, 861)
        tb_innboundN.Margin = New Padding(2)
        tb_innboundN.Name = "tb_innboundN"
        tb_innboundN.Size = New Size(56, 27)
        tb_innboundN.TabIndex = 231
        tb_innboundN.TextAlign = HorizontalAlignment.Center
        ' NeiborElm
        NeiborElm.BackColor = Color.PapayaWhip
        NeiborElm.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        NeiborElm.Location = New Point(1703, 613)
        NeiborElm.Margin = New Padding(2)
        NeiborElm.Name = "NeiborElm"
        NeiborElm.Size = New Size(173, 26)
        NeiborElm.TabIndex = 232
        NeiborElm.Text = "繪製各節點周邊元素"
        NeiborElm.UseVisualStyleBackColor = False
        ' Label28
        Label28.AutoSize = True
        Label28.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label28.Location = New Point(1749, 595)
        Label28.Margin = New Padding(4, 0, 4, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(87, 16)
        Label28.TabIndex = 233
        Label28.Text = "檢証參考用"
        ' ADelm
        ADelm.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        ADelm.Location = New Point(1703, 645)
        ADelm.Margin = New Padding(4)
        ADelm.Name = "ADelm"
        ADelm.Size = New Size(173, 32)
        ADelm.TabIndex = 234
        ADelm.Text = "繪製各元素相鄰元素"
        ADelm.UseVisualStyleBackColor = True
        ' tb_maxCounterline
        tb_maxCounterline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_maxCounterline.Location = New Point(1660, 272)
        tb_maxCounterline.Margin = New Padding(2)
        tb_maxCounterline.Name = "tb_maxCounterline"
        tb_maxCounterline.Size = New Size(60, 27)
        tb_maxCounterline.TabIndex = 240
        tb_maxCounterline.Text = "200"
        tb_maxCounterline.TextAlign = HorizontalAlignment.Center
        ' Label29
        Label29.AutoSize = True
        Label29.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label29.ForeColor = Color.Black
        Label29.Location = New Point(1549, 278)
        Label29.Margin = New Padding(2, 0, 2, 0)
        Label29.Name = "Label29"
        Label29.Size = New Size(103, 16)
        Label29.TabIndex = 239
        Label29.Text = "最多等深線數"
        ' tb_Maxbound
        tb_Maxbound.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_Maxbound.Location = New Point(1660, 303)
        tb_Maxbound.Margin = New Padding(2)
        tb_Maxbound.Name = "tb_Maxbound"
        tb_Maxbound.Size = New Size(61, 27)
        tb_Maxbound.TabIndex = 238
        tb_Maxbound.Text = "2000"
        tb_Maxbound.TextAlign = HorizontalAlignment.Center
        ' Label30
        Label30.AutoSize = True
        Label30.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label30.ForeColor = Color.Black
        Label30.Location = New Point(1537, 313)
        Label30.Margin = New Padding(2, 0, 2, 0)
        Label30.Name = "Label30"
        Label30.Size = New Size(119, 16)
        Label30.TabIndex = 237
        Label30.Text = "最多各邊界節點"
        ' tb_maxlayoutline
        tb_maxlayoutline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_maxlayoutline.Location = New Point(1660, 240)
        tb_maxlayoutline.Margin = New Padding(2)
        tb_maxlayoutline.Name = "tb_maxlayoutline"
        tb_maxlayoutline.Size = New Size(62, 27)
        tb_maxlayoutline.TabIndex = 236
        tb_maxlayoutline.Text = "10"
        tb_maxlayoutline.TextAlign = HorizontalAlignment.Center
        ' Label31
        Label31.AutoSize = True
        Label31.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label31.ForeColor = Color.Black
        Label31.Location = New Point(1565, 251)
        Label31.Margin = New Padding(2, 0, 2, 0)
        Label31.Name = "Label31"
        Label31.Size = New Size(87, 16)
        Label31.TabIndex = 235
        Label31.Text = "最多境界數"
        ' tb_maxall
        tb_maxall.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_maxall.Location = New Point(1662, 434)
        tb_maxall.Margin = New Padding(4)
        tb_maxall.Name = "tb_maxall"
        tb_maxall.Size = New Size(59, 27)
        tb_maxall.TabIndex = 248
        tb_maxall.Text = "30000"
        tb_maxall.TextAlign = HorizontalAlignment.Center
        ' Label11
        Label11.AutoSize = True
        Label11.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label11.ForeColor = Color.Black
        Label11.Location = New Point(1535, 445)
        Label11.Margin = New Padding(4, 0, 4, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(119, 16)
        Label11.TabIndex = 247
        Label11.Text = "最多全部節點數"
        ' tb_MaxcounterN
        tb_MaxcounterN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_MaxcounterN.Location = New Point(1660, 336)
        tb_MaxcounterN.Margin = New Padding(4)
        tb_MaxcounterN.Name = "tb_MaxcounterN"
        tb_MaxcounterN.Size = New Size(60, 27)
        tb_MaxcounterN.TabIndex = 246
        tb_MaxcounterN.Text = "500"
        tb_MaxcounterN.TextAlign = HorizontalAlignment.Center
        ' Label12
        Label12.AutoSize = True
        Label12.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label12.ForeColor = Color.Black
        Label12.Location = New Point(1522, 347)
        Label12.Margin = New Padding(4, 0, 4, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(135, 16)
        Label12.TabIndex = 245
        Label12.Text = "最多各等深線節點"
        ' tb_MaxPointN
        tb_MaxPointN.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_MaxPointN.Location = New Point(1662, 402)
        tb_MaxPointN.Margin = New Padding(4)
        tb_MaxPointN.Name = "tb_MaxPointN"
        tb_MaxPointN.Size = New Size(60, 27)
        tb_MaxPointN.TabIndex = 244
        tb_MaxPointN.Text = "1000"
        tb_MaxPointN.TextAlign = HorizontalAlignment.Center
        ' Label13
        Label13.AutoSize = True
        Label13.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label13.ForeColor = Color.Black
        Label13.Location = New Point(1554, 411)
        Label13.Margin = New Padding(4, 0, 4, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(103, 16)
        Label13.TabIndex = 243
        Label13.Text = "最多加強點數"
        ' tb_MaxNode
        tb_MaxNode.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_MaxNode.Location = New Point(1660, 369)
        tb_MaxNode.Margin = New Padding(2)
        tb_MaxNode.Name = "tb_MaxNode"
        tb_MaxNode.Size = New Size(60, 27)
        tb_MaxNode.TabIndex = 242
        tb_MaxNode.Text = "10000"
        tb_MaxNode.TextAlign = HorizontalAlignment.Center
        ' Label14
        Label14.AutoSize = True
        Label14.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label14.ForeColor = Color.Black
        Label14.Location = New Point(1554, 375)
        Label14.Margin = New Padding(2, 0, 2, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(103, 16)
        Label14.TabIndex = 241
        Label14.Text = "最多內節點數"
        ' Label18
        Label18.AutoSize = True
        Label18.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label18.ForeColor = Color.Black
        Label18.Location = New Point(1730, 420)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(87, 16)
        Label18.TabIndex = 250
        Label18.Text = "內部邊界數"
        ' tb_nin
        tb_nin.BackColor = SystemColors.Info
        tb_nin.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_nin.Location = New Point(1821, 417)
        tb_nin.Margin = New Padding(2)
        tb_nin.Name = "tb_nin"
        tb_nin.Size = New Size(62, 27)
        tb_nin.TabIndex = 249
        tb_nin.Text = "免填"
        tb_nin.TextAlign = HorizontalAlignment.Center
        ' tb_lte
        tb_lte.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_lte.Location = New Point(1664, 498)
        tb_lte.Margin = New Padding(2)
        tb_lte.Name = "tb_lte"
        tb_lte.Size = New Size(56, 27)
        tb_lte.TabIndex = 254
        tb_lte.Text = "1000"
        tb_lte.TextAlign = HorizontalAlignment.Center
        ' Label32
        Label32.AutoSize = True
        Label32.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label32.ForeColor = Color.Black
        Label32.Location = New Point(1537, 501)
        Label32.Margin = New Padding(2, 0, 2, 0)
        Label32.Name = "Label32"
        Label32.Size = New Size(119, 16)
        Label32.TabIndex = 253
        Label32.Text = "多角形最多邊數"
        ' tb_kcm
        tb_kcm.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_kcm.Location = New Point(1664, 467)
        tb_kcm.Margin = New Padding(2)
        tb_kcm.Name = "tb_kcm"
        tb_kcm.Size = New Size(56, 27)
        tb_kcm.TabIndex = 252
        tb_kcm.Text = "100"
        tb_kcm.TextAlign = HorizontalAlignment.Center
        ' Label33
        Label33.AutoSize = True
        Label33.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label33.ForeColor = Color.Black
        Label33.Location = New Point(1537, 473)
        Label33.Margin = New Padding(2, 0, 2, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(119, 16)
        Label33.TabIndex = 251
        Label33.Text = "節點最多元素數"
        ' Bt_SurfaceOrBed
        Bt_SurfaceOrBed.BackColor = Color.MistyRose
        Bt_SurfaceOrBed.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Bt_SurfaceOrBed.ForeColor = Color.Black
        Bt_SurfaceOrBed.Location = New Point(1765, 20)
        Bt_SurfaceOrBed.Margin = New Padding(4)
        Bt_SurfaceOrBed.Name = "Bt_SurfaceOrBed"
        Bt_SurfaceOrBed.Size = New Size(84, 24)
        Bt_SurfaceOrBed.TabIndex = 260
        Bt_SurfaceOrBed.Text = "選 定"
        Bt_SurfaceOrBed.UseVisualStyleBackColor = False
        ' Label34
        Label34.AutoSize = True
        Label34.Font = New Font("標楷體", 14.25F, FontStyle.Regular, GraphicsUnit.Point)
        Label34.ForeColor = Color.Black
        Label34.Location = New Point(1535, 25)
        Label34.Margin = New Padding(4, 0, 4, 0)
        Label34.Name = "Label34"
        Label34.Size = New Size(229, 19)
        Label34.TabIndex = 259
        Label34.Text = "1.決定建立水面或海底按"
        ' tb_Nx
        tb_Nx.BackColor = SystemColors.Info
        tb_Nx.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_Nx.Location = New Point(1822, 344)
        tb_Nx.Margin = New Padding(4)
        tb_Nx.Name = "tb_Nx"
        tb_Nx.Size = New Size(61, 27)
        tb_Nx.TabIndex = 258
        tb_Nx.Text = "免填"
        tb_Nx.TextAlign = HorizontalAlignment.Center
        ' Label35
        Label35.AutoSize = True
        Label35.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label35.ForeColor = Color.Black
        Label35.Location = New Point(1759, 355)
        Label35.Margin = New Padding(4, 0, 4, 0)
        Label35.Name = "Label35"
        Label35.Size = New Size(55, 16)
        Label35.TabIndex = 257
        Label35.Text = "平面Nx"
        ' tb_Ny
        tb_Ny.BackColor = SystemColors.Info
        tb_Ny.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_Ny.Location = New Point(1822, 311)
        tb_Ny.Margin = New Padding(4)
        tb_Ny.Name = "tb_Ny"
        tb_Ny.Size = New Size(61, 27)
        tb_Ny.TabIndex = 256
        tb_Ny.Text = "免填"
        tb_Ny.TextAlign = HorizontalAlignment.Center
        ' Label36
        Label36.AutoSize = True
        Label36.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label36.ForeColor = Color.Black
        Label36.Location = New Point(1759, 322)
        Label36.Margin = New Padding(4, 0, 4, 0)
        Label36.Name = "Label36"
        Label36.Size = New Size(55, 16)
        Label36.TabIndex = 255
        Label36.Text = "平面Ny"
        ' Label37
        Label37.AutoSize = True
        Label37.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label37.ForeColor = Color.Black
        Label37.Location = New Point(1695, 958)
        Label37.Margin = New Padding(2, 0, 2, 0)
        Label37.Name = "Label37"
        Label37.Size = New Size(103, 16)
        Label37.TabIndex = 261
        Label37.Text = "全部節點數："
        ' Button1
        Button1.BackColor = Color.MistyRose
        Button1.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Button1.Location = New Point(1626, 987)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 23)
        Button1.TabIndex = 262
        Button1.Text = "結  束"
        Button1.UseVisualStyleBackColor = False
        ' Form1
        AutoScaleDimensions = New SizeF(10F, 19F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1896, 1024)
        Controls.Add(Button1)
        Controls.Add(Label37)
        Controls.Add(Bt_SurfaceOrBed)
        Controls.Add(Label34)
        Controls.Add(tb_Nx)
        Controls.Add(Label35)
        Controls.Add(tb_Ny)
        Controls.Add(Label36)
        Controls.Add(tb_lte)
        Controls.Add(Label32)
        Controls.Add(tb_kcm)
        Controls.Add(Label33)
        Controls.Add(Label18)
        Controls.Add(tb_nin)
        Controls.Add(tb_maxall)
        Controls.Add(Label11)
        Controls.Add(tb_MaxcounterN)
        Controls.Add(Label12)
        Controls.Add(tb_MaxPointN)
        Controls.Add(Label13)
        Controls.Add(tb_MaxNode)
        Controls.Add(Label14)
        Controls.Add(tb_maxCounterline)
        Controls.Add(Label29)
        Controls.Add(tb_Maxbound)
        Controls.Add(Label30)
        Controls.Add(tb_maxlayoutline)
        Controls.Add(Label31)
        Controls.Add(ADelm)
        Controls.Add(Label28)
        Controls.Add(NeiborElm)
        Controls.Add(tb_innboundN)
        Controls.Add(Label15)
        Controls.Add(tb_layoutline)
        Controls.Add(Label2)
        Controls.Add(Node_plot)
        Controls.Add(TriSave)
        Controls.Add(tb_point)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(Folder)
        Controls.Add(Label17)
        Controls.Add(Label16)
        Controls.Add(Any)
        Controls.Add(Plot)
        Controls.Add(Label10)
        Controls.Add(RemoveOut)
        Controls.Add(Triplot)
        Controls.Add(Trimesh_Boundary)
        Controls.Add(tb_innerNodeN)
        Controls.Add(Label27)
        Controls.Add(tb_totalN)
        Controls.Add(Label26)
        Controls.Add(tb_outboundN)
        Controls.Add(Label25)
        Controls.Add(tb_z)
        Controls.Add(Label24)
        Controls.Add(tb_y)
        Controls.Add(Label23)
        Controls.Add(tb_x)
        Controls.Add(Label22)
        Controls.Add(tb_node)
        Controls.Add(Label21)
        Controls.Add(tb_command)
        Controls.Add(Label20)
        Controls.Add(tb_command1)
        Controls.Add(Label19)
        Controls.Add(Eenter)
        Controls.Add(Label5)
        Controls.Add(GridY)
        Controls.Add(Label9)
        Controls.Add(GridX)
        Controls.Add(Label8)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Map)
        Controls.Add(Fname)
        Controls.Add(PictureBox1)
        Controls.Add(Label1)
        Font = New Font("標楷體", 14.25F, FontStyle.Regular, GraphicsUnit.Point)
        ForeColor = Color.Black
        Margin = New Padding(5, 4, 5, 4)
        Name = "Form1"
        Text = "Form1"
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
